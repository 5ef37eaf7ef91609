' Manages the color-rule, date-range and user/team filter panels of a list view. Color rules are
' loaded from an XML file that is created with per-table defaults when missing. The columns named
' by enabled rules can be collected into a comma list. Each filter change is stored either as an
' entity preference, under a key prefixed with EntityName, or in an XML file of available users,
' and then RefreshList requeries the list. The available-users file name gains ".Dashboard" when
' the parent form is a dashboard view or designer, so dashboard and normal views keep separate
' selections.
Imports System.Xml
Imports Act.Framework
Imports Act.UI
Imports Act.UI.Core
Imports DevExpress.XtraEditors
Imports Act.Framework.Sorting
Imports Act.Framework.Filters
Imports DevExpress.XtraGrid.Views.Grid
Imports Janus.Windows.FilterEditor
Imports DevExpress.LookAndFeel
Imports Act.Framework.Processes
Imports Gallanex.Common.Utilities
Imports Act.Shared.Collections
Imports Gallanex.Common.GridEx
Imports Janus.Windows.GridEX
Imports Gallanex.Common.GridEx.GridExFunctions
Imports Janus.Windows.GridEX.EditControls
Imports System.IO
Imports Gallanex.Common.Classes.ColorRules
Imports Gallanex.Common.Classes
Imports Act.Framework.Views
Imports Act.UI.Mail
Imports System.Net.Mail
Imports Gallanex.Common.Classes.ACTData
Imports System.Text.RegularExpressions
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Utilities
Imports Gallanex.Utilities.MailHandler
Imports DevExpress.XtraBars
Imports Gallanex.Common.Utilities.ExtensionMethods
Imports Act.Framework.Dashboards
Imports Act.Framework.AppLinks
Imports Gallanex.Common.Reporting
Imports DevExpress.LookAndFeel.Design
Imports DevExpress.Utils
Imports DevExpress.XtraReports.UI
Imports Gallanex.Common.WebServices.Services
Imports DevExpress.Data.Filtering
Imports Act.Framework.Interfaces
Imports Gallanex.Common.Data
Imports System.ComponentModel.Design.ObjectSelectorEditor
Imports Gallanex.Common.UI
Imports DevExpress.Data.Helpers
Imports DevExpress.XtraBars.Docking2010
Imports DevExpress.Utils.Drawing
Imports DevExpress.XtraGrid.Columns
Imports Gallanex.Common.Classes.ColorRules.ColorRulesMgr
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports Gallanex.UI.Designer
Imports System.Drawing.Printing
Imports DevExpress.Data.Filtering.Helpers
Imports DevExpress.XtraReports.UserDesigner
Imports DevExpress.XtraReports.Wizards
Imports Gallanex.Common.Interfaces.DashboardsReports
Imports DevExpress.XtraPrinting
Imports System.Data.SqlClient
Imports Act.Framework.Documents
Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

#Region " Variables "


#End Region			'Variables

#Region " Color Rule Handeling "

    ''' <summary>
    ''' TableName is used as a file path. When the file is missing, default rules for the host table
    ''' kind are added to the "Rules" table and written out with schema. For a table kind not listed
    ''' below, no defaults are added and the table is written as it stands. Either way, the table is
    ''' then cleared and re-read from disk, so memory always mirrors the file.
    ''' </summary>
    Private Sub LoadXMLFile_ColorRules(ByVal TableName As String)
        Try

            Try

                If File.Exists(TableName) = False Then ' we create the default file 
                    Dim dtX As DataTable = dsColorsRule.Tables("Rules")
                    Select Case Me.HostTableName
                        Case ACTTableName.Activity
                            AddDefaultRules.ActivityTable(dtX)
                        Case ACTTableName.Contact
                            AddDefaultRules.ContactTable(dtX, Me.HostFramework)
                        Case ACTTableName.ContactContact
                            AddDefaultRules.ContactContactTable(dtX)
                        Case ACTTableName.Company
                            AddDefaultRules.CompanyTable(dtX)
                        Case ACTTableName.specific
                            AddDefaultRules.CustomTable(dtX, Me.EntityName)
                        Case ACTTableName.Group
                            AddDefaultRules.GroupTable(dtX)
                        Case ACTTableName.History
                            AddDefaultRules.HistoryTable(dtX)
                        Case ACTTableName.Note
                            AddDefaultRules.NoteTable(dtX)
                        Case ACTTableName.Opportunity
                            AddDefaultRules.OpportunityTable(dtX)
                    End Select
                    Me.dsColorsRule.WriteXml(TableName, XmlWriteMode.WriteSchema)
                End If

                ' ReadXml merges rows into the existing table, so without this clear the defaults
                ' just written would be loaded a second time and every rule would appear twice.
                Me.dsColorsRule.Tables("Rules").Rows.Clear()
                Me.dsColorsRule.ReadXml(TableName)

            Catch ex As System.Xml.XmlException
                Dim ResultCustom As DialogResult
                ResultCustom = MessageBox.Show("The " & Me.EntityName & " color preference file is damaged : " & vbCr & vbCr & TableName & vbCr & vbCr & "Click 'Yes' to recreate this file.", "Color preference", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)
                If (ResultCustom = DialogResult.Yes) Then
                    If System.IO.File.Exists(TableName) = True Then System.IO.File.Delete(TableName)
                    ' The recursive call runs only if the delete actually removed the file. If the
                    ' regenerated file also failed to parse, the user would be asked again.
                    If System.IO.File.Exists(TableName) = False Then Me.LoadXMLFile_ColorRules(TableName)
                End If
            Catch ex As UnauthorizedAccessException
                MessageBox.Show(ex.Message, "LoadXMLFile_ColorRules", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Catch ex As System.IO.IOException
                MessageBox.Show(ex.Message, "LoadXMLFile_ColorRules", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Catch ex As Exception
                LogError.Write(ex, "LoadXMLFile_ColorRules : " & TableName)
            End Try
        Finally
        End Try
    End Sub		'LoadXMLFile_ColorRules

#End Region			'Color Rule Handeling

#Region " Define DataMembers "

    ''' <summary>
    ''' Appends Column2 of every rule row whose isEnabled equals "TRUE" and whose Column2 is not
    ''' empty, each followed by a comma, so a non-empty result always ends with a comma. Example:
    ''' rows (Company, TRUE), (City, FALSE), (Phone, TRUE) give "Company,Phone,". Rows with a null
    ''' in either column are skipped. The result is an empty string when nothing matches or an
    ''' exception occurs.
    ''' </summary>
    Public Shared Function GetDataMembersColorRule(ByVal oDSColorsRule As DataSet) As String
        Try
            Dim Str As String = String.Empty

            Dim dRowEach As DataRow
            For Each dRowEach In oDSColorsRule.Tables("Rules").Rows
                ' Both null checks come before the text comparisons, so a DBNull never reaches the
                ' string comparison on the next line.
                If dRowEach("Column2") IsNot DBNull.Value And dRowEach("isEnabled") IsNot DBNull.Value Then
                    If (dRowEach("isEnabled") = "TRUE" And dRowEach("Column2") <> String.Empty) Then
                        Str = Str + dRowEach("Column2") + ","
                    End If
                End If
            Next

            Return Str
        Catch ex As Exception
            LogError.Write(ex, "GetDataMembersColorRule")
            Return String.Empty
        End Try
    End Function

#End Region			'Define DataMembers

#Region " Data Range "

    ''' <summary>
    ''' Saves the selected item's Value as "&lt;EntityName&gt;.Filter.CurrentDateField". For
    ''' activities only, the date-range grid turns pale yellow (255,255,192) whenever any item other
    ''' than the first is chosen. Index 0 restores the theme background, or white when no theme is
    ''' active. The list is refreshed in every case.
    ''' </summary>
    Private Sub cboFilterDateRange_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        Try

            Me.PreferencesEntity.SetValue(EntityName & ".Filter.CurrentDateField", CType(cboFilterDateRange.SelectedItem, Utilities.Objects.ObjectNamed).Value.ToString())
            If Me.HostTableName = ACTTableName.Activity Then
                If cboFilterDateRange.SelectedIndex <> 0 Then
                    Me.GridEX_DateRange.BackColor = Color.FromArgb(255, 255, 192)
                Else
                    If ThemeStatus = True Then
                        Me.GridEX_DateRange.BackColor = ThemeBackgroundColor
                    Else
                        Me.GridEX_DateRange.BackColor = Color.White
                    End If
                End If
            End If
            RefreshList()
        Catch ex As Exception
            LogError.Write(ex, "cboFilterDateRange_SelectedIndexChanged")
        End Try
    End Sub

    Private Sub GridEX_DateRange_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEX_DateRange.MouseDown
        Try


        Catch ex As Exception
            LogError.Write(ex, "GridEX_DateRange_MouseUp")
        End Try
    End Sub

    ''' <summary>
    ''' Stores the grid's selected index as the current range when preferences exist. Choosing
    ''' "Custom..." opens the custom-range dialog. RefreshList then runs whether or not that dialog
    ''' was accepted.
    ''' </summary>
    Private Sub GridEX_DateRange_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX_DateRange.Click
        Try
            If Not Me.PreferencesEntity Is Nothing Then
                Me.PreferencesEntity.SetValue(EntityName & ".Filter.CurrentDateRange", CType(Me.GridEX_DateRange.SelectedIndex, String))
            End If

            If Me.GridEX_DateRange.SelectedItems(0) = "Custom..." Then
                Me.CustomDateRange()
            Else
            End If
            Me.RefreshList()
        Catch ex As Exception
            LogError.Write(ex, "GridEX_DateRange_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Both ends default to today. Each end is then replaced by its stored preference if that
    ''' preference parses, so a valid start with an unparseable end gives stored-start to today. On
    ''' OK, the dialog's two dates are saved as short date strings, the current range preference is
    ''' set to the fixed value "35", and the list is refreshed.
    ''' </summary>
    Private Sub CustomDateRange()
        Try
            Dim vDateStart As DateTime = Now.Date
            Dim vDateEnd As DateTime = Now.Date

            ' Missing or malformed stored dates are silently ignored, so the dialog still opens
            ' with today's date as the default.
            Try
                vDateStart = DateTime.Parse(Me.PreferencesEntity.GetValue(EntityName & ".Filter.CurrentDateRangeStart"))
                vDateEnd = DateTime.Parse(Me.PreferencesEntity.GetValue(EntityName & ".Filter.CurrentDateRangeEnd"))
            Catch ex As Exception
            End Try

            ' The dialog is modal and owned by the host application window.
            Dim frmCDR As New frmDateRange(vDateStart, vDateEnd)
            If frmCDR.ShowDialog(Me.HostApplication) = DialogResult.OK Then
                Me.PreferencesEntity.SetValue(EntityName & ".Filter.CurrentDateRangeStart", Utilities.frmDateRange.Calendar1SelectedDate.ToShortDateString())
                Me.PreferencesEntity.SetValue(EntityName & ".Filter.CurrentDateRangeEnd", Utilities.frmDateRange.Calendar2SelectedDate.ToShortDateString())
                Me.PreferencesEntity.SetValue(EntityName & ".Filter.CurrentDateRange", "35")

                Me.RefreshList()
            End If
        Catch ex As Exception
            LogError.Write(ex, "CustomDateRange")
        End Try
    End Sub

    ''' <summary>
    ''' Saves the late-bound sender.row as the current range and copies the selected text into the
    ''' bbDateRange toolbar editor. Nothing else happens in ViewUniqueRecord mode. Custom, history,
    ''' note and call tables either open the custom dialog or refresh directly. Other tables refresh
    ''' only when the host's current view is the dashboard or the list view matching this table.
    ''' </summary>
    Private Sub GridEX_DateRange_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            If Not Me.PreferencesEntity Is Nothing Then
                Me.PreferencesEntity.SetValue(EntityName & ".Filter.CurrentDateRange", CType(sender.row, String))
            End If

            Me.bbDateRange.EditValue = Me.GridEX_DateRange.SelectedItems(0)
            If Me.EntityViewMode <> EntityViewMode.ViewUniqueRecord Then
                ' VB's Or evaluates all four comparisons. That is harmless here because each one
                ' is a plain enum test.
                If Me.HostTableName = ACTTableName.specific Or Me.HostTableName = ACTTableName.History Or Me.HostTableName = ACTTableName.Note Or Me.HostTableName = ACTTableName.Call Then
                    If Me.GridEX_DateRange.SelectedItems(0) = "Custom..." Then
                        Me.CustomDateRange()
                    Else
                        Me.RefreshList()
                    End If
                Else

                    ' Each refresh below is wrapped in RemoveHostAppplicationHandlers and
                    ' AddHostAppplicationHandlers in that order, so the host handlers are detached
                    ' while the list reloads and always reattached afterwards.
                    Select Case Me.HostApplication.CurrentViewName
                        Case "Act.UI.IDashboardView"

                            RemoveHostAppplicationHandlers()
                            Me.RefreshList()
                            AddHostAppplicationHandlers()

                        Case "Act.UI.IContactListView"
                            If Me.HostTableName = ACTTableName.Contact Then
                                RemoveHostAppplicationHandlers()
                                Me.RefreshList()
                                AddHostAppplicationHandlers()
                            End If
                        Case "Act.UI.ICompanyListView"
                            If Me.HostTableName = ACTTableName.Company Then
                                RemoveHostAppplicationHandlers()
                                Me.RefreshList()
                                AddHostAppplicationHandlers()
                            End If
                        Case "Act.UI.IGroupListView"
                            If Me.HostTableName = ACTTableName.Group Then
                                RemoveHostAppplicationHandlers()
                                Me.RefreshList()
                                AddHostAppplicationHandlers()
                            End If
                        Case "Act.UI.IOpportunityView"
                            If Me.HostTableName = ACTTableName.Opportunity Then
                                RemoveHostAppplicationHandlers()
                                Me.RefreshList()
                                AddHostAppplicationHandlers()
                            End If
                        Case "Act.UI.ITaskView"
                            If Me.HostTableName = ACTTableName.Activity Then
                                RemoveHostAppplicationHandlers()
                                Me.RefreshList()
                                AddHostAppplicationHandlers()
                            End If
                        ' Views not named here, and list views whose record type differs from
                        ' HostTableName, leave the list unrefreshed.
                        Case Else

                    End Select
                End If
            Else

            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX_DateRange_SelectionChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Runs once: AryDatesRange is created here, so any later call exits at the first check. It
    ''' loads the default ranges into dsDateRange, adds one grid item per "Rules" row, then fills
    ''' the dropdown list from the same rows.
    ''' </summary>
    Private Sub BindDateRange(ByVal SetHandlerOnStartUp As Boolean)
        Dim RowEach As DataRow
        Try
            If Not AryDatesRange Is Nothing Then Exit Sub

            dsDateRange = Utilities.Dates.LoadXMLFile_DateRangeDefaults(Me.dsDateRange)
            AryDatesRange = New ArrayList

            For Each RowEach In dsDateRange.Tables("Rules").Rows
                ' The column is taken by position (the third column), so this relies on the column
                ' order of the loaded defaults table.
                Me.GridEX_DateRange.Items.Add(RowEach(2))
            Next
            utilities.Arrays.SortObjectCol(AryDatesRange, 0, AryDatesRange.Count - 1, "SortID")

            LoadDateRangeDropDown()

        Catch ex As Exception
            LogError.Write(ex, "BindDateRange")
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds lstDateRanges from the Key column of each rule row. The previous selection is
    ''' restored by index rather than by value, so it points to the same range only if the rows keep
    ''' their order.
    ''' </summary>
    Public Sub LoadDateRangeDropDown()
        Try

            Dim visibleIndex As Integer = Me.lstDateRanges.SelectedIndex
            Me.lstDateRanges.Items.Clear()
            Dim RowEach As DataRow
            For Each RowEach In dsDateRange.Tables("Rules").Rows
                Me.lstDateRanges.Items.Add(RowEach("Key"))
            Next
            Me.lstDateRanges.SelectedIndex = visibleIndex

        Catch ex As Exception
            LogError.Write(ex, "LoadDateRangeDropDown")
        End Try
    End Sub

    ''' <summary>
    ''' A Guid value is a team. Every user is disabled, then each row whose Key equals a roster
    ''' member's ID string is enabled. For example, a two-member team among five users leaves two
    ''' rows enabled. A value of 0 enables everyone, and any other non-Guid value disables everyone.
    ''' The choice is saved as a preference, the table is written to the users file, rebound from
    ''' that same file, and the list is refreshed.
    ''' </summary>
    Private Sub cboFilterRecordManager_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim itm As Objects.ObjectNamed = CType(CType(sender, System.Windows.Forms.ComboBox).SelectedItem, Utilities.Objects.ObjectNamed)
            If TypeOf itm.Value Is Guid Then
                For Each RowAVailUser As DataRow In Me.dsAvailableUsers.Tables("Rules").Rows
                    RowAVailUser.Item("isEnabled") = "FALSE"
                Next
                'Run through each team member and add to filter.
                For Each userX As Act.Framework.Users.User In Me.HostFramework.Teams.GetTeam(itm.Value).Roster
                    For Each RowAvailUser In Me.dsAvailableUsers.Tables("Rules").Rows
                        If RowAvailUser.Item("Key").ToString = userX.ID.ToString Then
                            RowAvailUser.Item("isEnabled") = "TRUE"
                        End If
                    Next
                Next
            Else
                'set to everyone
                If itm.Value = 0 Then
                    For Each RowAvailUser As DataRow In Me.dsAvailableUsers.Tables("Rules").Rows
                        RowAvailUser.Item("isEnabled") = "TRUE"
                    Next
                Else
                    'set to 'Select Team...'
                    For Each RowAvailUser As DataRow In Me.dsAvailableUsers.Tables("Rules").Rows
                        RowAvailUser.Item("isEnabled") = "FALSE"
                    Next
                End If
            End If

            ' ToUpper stores a team Guid in upper case, while 0 is stored as "0".
            Me.PreferencesEntity.SetValue(EntityName & ".Filter.CurrentAvailableUserField", itm.Value.ToString().ToUpper)

            Dim str As String = String.Empty


            ' The suffix stays empty when the control has no parent form or the form is not one of
            ' the two dashboard forms.
            If Not Me.ParentForm Is Nothing Then
                If Me.ParentForm.Name.ToUpper = "DashboardView".ToUpper Or Me.ParentForm.Name.ToUpper = "DASHBOARDDESIGNERFORM" Then
                    str = ".Dashboard"
                End If
            End If
            dsAvailableUsers.WriteXml(Preferences.AvailUsersFileName(EntityName & str, EntityTabMode), XmlWriteMode.WriteSchema)
            BindAvailUsers(Preferences.AvailUsersFileName(EntityName & str, EntityTabMode))
            RefreshList()
        Catch ex As Exception
            LogError.Write(ex, "cboFilterRecordManager_SelectedIndexChanged")
        End Try
    End Sub


    ''' <summary>
    ''' A right click shows the users/teams popup, except over the two grid areas cast from 14 and
    ''' 4, where nothing happens. The team submenu is rebuilt on each click: existing links are
    ''' cleared and one button is added per team. The submenu is hidden when the framework has no
    ''' teams. The Select All, Select None and Refresh items are tagged with this grid's name so
    ''' they record which panel opened the menu.
    ''' </summary>
    Private Sub GridEX_AvailUsers_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEX_AvailUsers.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then

            Select Case Me.GridEX_AvailUsers.HitTest(e.X, e.Y)
                Case CType(14, Janus.Windows.GridEX.GridArea)
                Case CType(4, Janus.Windows.GridEX.GridArea)
                Case Else
                    If Me.HostFramework.Teams.Teams.Length = 0 Then
                        Me.bbSelectTeam.Visibility = BarItemVisibility.Never
                    Else
                        Me.bbSelectTeam.Visibility = BarItemVisibility.Always
                        Me.bbSelectTeam.ItemLinks.Clear()
                        For Each team As Act.Framework.Teams.Team In Me.HostFramework.Teams.Teams()
                            ' bbTeamCustom is reassigned for each team, so afterwards it refers
                            ' only to the last team's button. Each team's button stays reachable
                            ' through bbSelectTeam.ItemLinks.
                            Me.bbTeamCustom = New BarButtonItem
                            Me.bbTeamCustom.Caption = team.Name
                            Me.bbTeamCustom.Tag = team.ID
                            ' Name is set to "Team:" plus the team ID, and the ID is also kept in
                            ' Tag.
                            Me.bbTeamCustom.Name = "Team:" & team.ID.ToString()
                            Me.bbSelectTeam.ItemLinks.Add(Me.bbTeamCustom)
                        Next
                    End If
                    Me.bbSelectAll.Enabled = True
                    Me.bbSelectNone.Enabled = True
                    Me.bbSelectAll.Tag = "GridEX_AvailUsers"
                    Me.bbSelectNone.Tag = "GridEX_AvailUsers"
                    Me.bbRefreshPanels.Enabled = True
                    Me.bbRefreshPanels.Tag = "GridEX_AvailUsers"

                    Me.PopupMenuPanelUsersTeams.ShowPopup(MousePosition)


            End Select

        End If
    End Sub

    Private Sub GridEX_AvailUsers_dblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX_AvailUsers.DoubleClick


    End Sub

    ''' <summary>
    ''' Counts the enabled format conditions in AryUsers. When the count equals the grid's row
    ''' count, the grid uses the theme background or white. Otherwise it turns pale yellow to mark a
    ''' narrowed user filter. Example: 3 of 5 enabled gives yellow and returns 3. Returns 0 if an
    ''' exception occurs.
    ''' </summary>
    Private Function GridEX_AvailUsersSelectedCount() As Integer
        Try
            Dim vCount As Integer = 0
            For Each itm As myGridEXFormatCondition In Me.AryUsers
                If CType(itm, Janus.Windows.GridEX.GridEXFormatCondition).Enabled Then
                    vCount = vCount + 1
                End If
            Next
            If vCount = GridEX_AvailUsers.RowCount Then
                If ThemeStatus = True Then
                    Me.GridEX_AvailUsers.RowFormatStyle.BackColor = ThemeBackgroundColor
                    Me.GridEX_AvailUsers.BackColor = ThemeBackgroundColor
                Else
                    Me.GridEX_AvailUsers.RowFormatStyle.BackColor = Color.White
                    Me.GridEX_AvailUsers.BackColor = Color.White
                End If

            Else
                Me.GridEX_AvailUsers.RowFormatStyle.BackColor = Color.FromArgb(255, 255, 192)
                Me.GridEX_AvailUsers.BackColor = Color.FromArgb(255, 255, 192)
            End If
            Return vCount
        Catch ex As Exception
            LogError.Write(ex, "GridEX_AvailUsersSelectedCount")
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Reacts only to the selector (checkbox) column. Every rule row whose Column2 equals the
    ''' current row's Key gets isEnabled set to the checked state as a Boolean. The table is then
    ''' written to the users file.
    ''' </summary>
    Private Sub GridEX_AvailUsers_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX_AvailUsers.CellValueChanged
        Try
            If e.Column.ActAsSelector Then
                Dim vBln As Boolean = False
                vBln = Me.GridEX_AvailUsers.GetRow.IsChecked
                Dim Key As String = Me.GridEX_AvailUsers.GetRow.DataRow.Key
                For Each RowCustom As DataRow In Me.dsAvailableUsers.Tables("Rules").Rows
                    If RowCustom.Item("Column2") = Key Then
                        RowCustom.Item("isEnabled") = vBln
                    End If
                Next

                Dim str As String = String.Empty
                If Not Me.ParentForm Is Nothing Then
                    If Me.ParentForm.Name.ToUpper = "DashboardView".ToUpper Or Me.ParentForm.Name.ToUpper = "DASHBOARDDESIGNERFORM" Then
                        str = ".Dashboard"
                    End If
                End If
                dsAvailableUsers.WriteXml(Preferences.AvailUsersFileName(EntityName & str, EntityTabMode), XmlWriteMode.WriteSchema)
                ' Holding exactly Ctrl or exactly Shift defers the refresh by setting
                ' NeedToRefreshAfterSelectingMultiples, so several boxes can be toggled before one
                ' reload. Both keys together match neither value, so the list refreshes
                ' immediately.
                If Not System.Windows.Forms.Control.ModifierKeys = Windows.Forms.Keys.Control And Not System.Windows.Forms.Control.ModifierKeys = Windows.Forms.Keys.Shift Then
                    RefreshList()
                Else
                    NeedToRefreshAfterSelectingMultiples = True
                End If
            End If

        Catch ex As Exception
            LogError.Write(ex, "GridEX_AvailUsers_CellValueChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Skipped entirely while HideIconsGDIError is set. For record rows, the checkbox takes its
    ''' state from the bound condition's Enabled, and the first cell shows the matching true or
    ''' false image. Any exception is ignored so that one bad row does not stop the grid from
    ''' loading.
    ''' </summary>
    Private Sub GridEX_AvailUsers_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX_AvailUsers.LoadingRow
        Try
            If Me.HideIconsGDIError = True Then Exit Sub
            If e.Row.RowType = RowType.Record Then
                e.Row.IsChecked = CType(CType(e.Row.DataRow, Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition), GridEXFormatCondition).Enabled
                e.Row.Cells(0).CellDisplayType = ColumnType.Image
                ' IIf evaluates both image lookups before choosing one. That is harmless here
                ' because both are plain reads from the image list.
                e.Row.Cells(0).Image = IIf(e.Row.IsChecked = True, ImageListTrueFalsePrefs.Images("true"), ImageListTrueFalsePrefs.Images("false"))
            End If
        Catch ex As Exception
        End Try
    End Sub


#End Region			'Data Range

End Class			'usrViewGeneric
