' Loads color rules from an XML file and turns them into grid format conditions, and builds the
' fixed list of date-range filters with their grid, toolbar combo and handlers. RefreshColors must
' call LoadXMLFile_ColorRules first: it rebuilds the shared dsColorsRule "Rules" table, writing
' the host table's default rules to the file when the file does not exist yet. Each rule row then
' becomes a condition in AryColorRules, which is bound to the rule grid and applied to the main
' grid. BindDateRange fills dsDateRange through LoadXMLFile_DateRangeDefaults before building
' AryDatesRange, and LoadDateRangeDropDown reads the same table, so it needs those rows loaded.
' Choices made in the date controls are stored in PreferencesEntity under keys that start with
' EntityName, and then RefreshList is called.
Imports Act.Shared
Imports Act.UI
Imports Act.Framework
Imports System.Drawing
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.Objects

Partial Public Class usrViewGeneric

    Inherits System.Windows.Forms.UserControl

    'Rules

    'Arrays

    Private Sub RefreshColors(ByVal ColorFilename As String, ByVal lUpdateSchedule As Boolean)
        ' Rebuilds all color rules on each call. The rules are read from the file named by
        ' PreferencesEntity.ColorRulesFileName, and errors are logged with ColorFilename in the
        ' message.
        Try

            ' Loading first means dsColorsRule "Rules" holds the file's current rows before they
            ' are converted below.
            LoadXMLFile_ColorRules(PreferencesEntity.ColorRulesFileName)
            ' A new list on each call drops the conditions built by the previous call before the
            ' grids are rebound to it.
            AryColorRules = New ArrayList
            For Each drColorRule As DataRow In dsColorsRule.Tables("Rules").Rows
                Try
                    ' GridExBaseCon builds the condition against the main grid, so a rule that
                    ' names a column the grid cannot resolve can fail here on its own.
                    AryColorRules.Add(GridEx.GridExFunctions.GridExBaseCon(usrGridExGeneric.GridEX, drColorRule, 0))
                Catch ex As Exception
                    ' A rule that cannot be converted stays in the dataset but is marked disabled.
                    ' AcceptChanges commits that flag, so the row carries no pending edit. The row
                    ' is left out of AryColorRules, so it is neither shown nor applied.
                    drColorRule("isEnabled") = False
                    drColorRule.AcceptChanges()

                    LogError.Write(ex, "AryColorRules.Add")
                End Try
            Next

            ' Sorting by column key with the invariant culture keeps the rule grid's order the
            ' same on every user locale. StringSort also puts hyphens and apostrophes before
            ' letters and digits.
            Dim mycomparer As System.Collections.IComparer = New GridEx.Sorting.ColumnKeySort(System.Globalization.CultureInfo.InvariantCulture.CompareInfo, System.Globalization.CompareOptions.StringSort)
            AryColorRules.Sort(mycomparer)

            ' An empty data member binds the rule grid to the list itself, so each row is one
            ' condition object.
            GridEX_ColorRules.SetDataBinding(AryColorRules, String.Empty)

            ' Before the main grid has a root table, the rules are still listed in the rule grid
            ' but none is applied.
            If usrGridExGeneric.GridEX.RootTable IsNot Nothing Then
                ' Clearing first keeps repeated refreshes from stacking duplicate conditions on
                ' the main grid.
                usrGridExGeneric.GridEX.RootTable.FormatConditions.Clear()

                ' The cast relies on GridExBaseCon returning myGridEXFormatCondition objects,
                ' since those are the only items ever added to AryColorRules.
                For Each mygridexfc As GridEx.GridExFunctions.myGridEXFormatCondition In AryColorRules


                    Try
                        ' Only enabled rules with a Value1 are applied. An IsNotNull rule whose
                        ' Value1 trims to blank is skipped: for example, Value1 "  " is not added,
                        ' but an enabled Equal rule with "Open" is.
                        If mygridexfc.Enabled AndAlso Not mygridexfc.Value1 Is Nothing Then
                            If mygridexfc.ConditionOperator = Janus.Windows.GridEX.ConditionOperator.IsNotNull _
                            And mygridexfc.Value1.ToString.Trim = String.Empty Then
                            Else
                                usrGridExGeneric.GridEX.RootTable.FormatConditions.Add(mygridexfc)
                            End If
                        End If
                    Catch ex As Exception
                        ' These two messages are matched by their exact English wording and then
                        ' ignored. Any other text, including the same errors worded in another UI
                        ' language, is logged.
                        Select Case ex.Message
                            Case "Value does not fall within the expected range."
                            Case "Collection was modified; enumeration operation may not execute."
                            Case Else
                                LogError.Write(ex, "GridExBindArray:oDSFilesColors")
                        End Select
                    End Try
                Next
            End If

            ' For task lists, one more condition is added for the "ACTIVITY IsCleared" column,
            ' using the user's "Scheduling/ClearingActivities" preference. It is added after the
            ' loop and never goes into AryColorRules, so the rule grid does not list it.
            Select Case HostTableName
                Case ACTData.ACTTableName.Task
                    If usrGridExGeneric.GridEX.RootTable.Columns("ACTIVITY IsCleared") IsNot Nothing Then
                        Dim column As Janus.Windows.GridEX.GridEXColumn = usrGridExGeneric.GridEX.RootTable.Columns("ACTIVITY IsCleared")
                        Dim isCleared As String = HostFramework.Preferences.UserPreferences.GetStringValue("Scheduling/ClearingActivities")
                        usrGridExGeneric.GridEX.RootTable.FormatConditions.Add(Gallanex.Common.GridEx.GridExFunctions.GridExBaseConCleared(usrGridExGeneric.GridEX, isCleared, column))
                    End If


            End Select


        Catch ex As Exception
            ' Same message filter as the inner loop, covering every step above, including loading
            ' the file.
            Select Case ex.Message
                Case "Collection was modified; enumeration operation may not execute."
                Case Else
                    LogError.Write(ex, "BindColorsGridEx : " & ColorFilename)
            End Select

        End Try

    End Sub

    ''' <summary>
    ''' TableName is used as the path of the XML rules file.
    ''' </summary>
    Private Sub LoadXMLFile_ColorRules(ByVal TableName As String)
        Try

            ' When no file exists yet, the defaults for the host table go into the in-memory Rules
            ' table and are saved. A host table not listed in this Select, such as tHistory, gets
            ' no defaults, so the file holds whatever rows the table had at that moment.
            If System.IO.File.Exists(TableName) = False Then

                Dim oDataTable As DataTable = dsColorsRule.Tables("Rules")

                Select Case HostTableName
                    Case ACTData.ACTTableName.Task
                        ColorRules.AddDefaultRules.ActivityTable(oDataTable)

                    Case ACTData.ACTTableName.Contact
                        ColorRules.AddDefaultRules.ContactTable(oDataTable, HostFramework)

                    Case ACTData.ACTTableName.ContactContact
                        ColorRules.AddDefaultRules.ContactContactTable(oDataTable)

                    Case ACTData.ACTTableName.Company
                        ColorRules.AddDefaultRules.CompanyTable(oDataTable)

                    Case ACTData.ACTTableName.Custom
                        ColorRules.AddDefaultRules.CustomTable(oDataTable, EntityName)

                    Case ACTData.ACTTableName.Group
                        ColorRules.AddDefaultRules.GroupTable(oDataTable)

                    Case ACTData.ACTTableName.History
                        ColorRules.AddDefaultRules.HistoryTable(oDataTable)

                    Case ACTData.ACTTableName.Note
                        ColorRules.AddDefaultRules.NoteTable(oDataTable)

                    Case ACTData.ACTTableName.Opportunity
                        ColorRules.AddDefaultRules.OpportunityTable(oDataTable)

                End Select

                ' Writing the schema along with the data lets ReadXml below rebuild the column
                ' types, not only the text values.
                dsColorsRule.WriteXml(TableName, System.Data.XmlWriteMode.WriteSchema)

            End If

            ' Clearing the rows first makes the file replace the table's rows instead of adding to
            ' them. On the missing-file path, the defaults just written are read back, so the
            ' table and the file match. If the read fails, the error is logged and the table may
            ' be left empty.
            dsColorsRule.Tables("Rules").Rows.Clear()
            dsColorsRule.ReadXml(TableName)

        Catch ex As Exception
            LogError.Write(ex, "LoadXMLFile_ColorRules : " & TableName)

        End Try
    End Sub

    ''' <summary>
    ''' Joins the Column2 values of enabled rules into one comma-separated string with a trailing
    ''' comma. For example, rows (Status, TRUE), (Priority, FALSE) and (Region, TRUE) give
    ''' "Status,Region,". No matching rows, or any exception, gives an empty string.
    ''' </summary>
    Public Shared Function GetDataMembersColorRule(ByVal oDSColorsRule As DataSet) As String
        Try

            Dim oresult As String = String.Empty

            For Each oDR As DataRow In oDSColorsRule.Tables("Rules").Rows

                ' Rows where Column2 or isEnabled is DBNull are skipped before their values are
                ' compared.
                If oDR("Column2") IsNot DBNull.Value And oDR("isEnabled") IsNot DBNull.Value Then
                    If oDR("isEnabled") = "TRUE" And oDR("Column2") <> String.Empty Then
                        oresult = oresult + oDR("Column2") + ","
                    End If
                End If
            Next


            Return oresult

        Catch ex As Exception
            LogError.Write(ex, "GetDataMembersColorRule")
            Return String.Empty
        End Try


    End Function

    ''' <summary>
    ''' Saves the chosen date field, which must be an ObjectNamed item, under
    ''' "&lt;EntityName&gt;.Filter.CurrentDateField" and then reloads the list.
    ''' </summary>
    Private Sub cboFilterDateRange_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try

            PreferencesEntity.SetValue(EntityName & ".Filter.CurrentDateField", (DirectCast(cboFilterDateRange.SelectedItem, ObjectNamed).Value).ToString)

            ' For task lists, any choice other than the first item tints the date-range grid light
            ' yellow (255, 255, 192), so a non-default date field stands out. The first item sets
            ' it back to white.
            If HostTableName = ACTData.ACTTableName.Task Then
                If Not cboFilterDateRange.SelectedIndex = 0 Then
                    GridEX_DateRange.RowFormatStyle.BackColor = Color.FromArgb(255, 255, 192)
                    GridEX_DateRange.BackColor = Color.FromArgb(255, 255, 192)
                Else
                    GridEX_DateRange.RowFormatStyle.BackColor = Color.White
                    GridEX_DateRange.BackColor = Color.White
                End If
            End If


            RefreshList()

        Catch ex As Exception
            LogError.Write(ex, "cboFilterDateRange_SelectedIndexChanged")
        End Try

    End Sub

#Region "GridEX_DateRange"
    ''' <summary>
    ''' Handles the grid's MouseDown event. A right-click on a data row opens the date context menu;
    ''' clicks on the column header or new-row area do nothing.
    ''' </summary>
    Private Sub GridEX_DateRange_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEX_DateRange.MouseDown
        Try
            If e.Button = Windows.Forms.MouseButtons.Right Then
                Select Case GridEX_DateRange.HitTest(e.X, e.Y)
                    Case Janus.Windows.GridEX.GridArea.ColumnHeader, Janus.Windows.GridEX.GridArea.NewRow : Exit Sub
                    Case Else
                        mnuSelectorRefresh.Enabled = Janus.Windows.UI.InheritableBoolean.True
                        ' The Select All, Select None and Refresh items are tagged with this
                        ' grid's name before the menu is shown, so whatever handles them can tell
                        ' which grid they came from.
                        mnuSelectAll.Tag = "GridEX_DateRange"
                        mnuSelectNone.Tag = "GridEX_DateRange"
                        mnuSelectorRefresh.Tag = "GridEX_DateRange"
                        ContextMenuPanelDates.Show(Me)
                End Select
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX_DateRange_MouseUp")
        End Try
    End Sub

    Private Sub GridEX_DateRange_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX_DateRange.Click
        Try
            ' Only the "Custom..." row opens the date dialog. That key is the text given to the
            ' row in LoadXMLFile_DateRangeDefaults, so renaming the row there must change this
            ' test too.
            If GridEX_DateRange.SelectedItems(0).GetRow.DataRow.key = "Custom..." Then
                'Work out the current Filter.CurrentDateRangeStart/End and show in the form frmDateRange
                Dim oDateRangeStart As Date = Now.Date
                ' Both dates start as today. The stored values are parsed with the current
                ' culture, and a failure keeps the defaults. If the start parses and the end
                ' fails, only the end stays today.
                Dim oDateRangeEnd As Date = Now.Date
                Try
                    oDateRangeStart = Date.Parse(PreferencesEntity.GetValue(EntityName & ".Filter.CurrentDateRangeStart"))
                    oDateRangeEnd = Date.Parse(PreferencesEntity.GetValue(EntityName & ".Filter.CurrentDateRangeEnd"))

                Catch ex As Exception
                End Try

                Dim frmDateRange As New Gallanex.Common.Utilities.frmDateRange(oDateRangeStart, oDateRangeEnd)
                ' On OK, the new dates are read from frmDateRange's shared Calendar1SelectedDate
                ' and Calendar2SelectedDate members, not from the instance shown. They are stored
                ' as short date strings, the same culture format that Date.Parse reads back above.
                If frmDateRange.ShowDialog(HostApplication) = Windows.Forms.DialogResult.OK Then
                    PreferencesEntity.SetValue(EntityName & ".Filter.CurrentDateRangeStart", Utilities.frmDateRange.Calendar1SelectedDate.ToShortDateString)
                    PreferencesEntity.SetValue(EntityName & ".Filter.CurrentDateRangeEnd", Utilities.frmDateRange.Calendar2SelectedDate.ToShortDateString)

                    RefreshList()
                End If

            End If

        Catch ex As Exception
            LogError.Write(ex, "GridEX_DateRange_Click")
        End Try
    End Sub

    Private Sub GridEX_DateRange_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Without a preferences entity the choice is not stored, but the refresh logic below
            ' still runs.
            If PreferencesEntity IsNot Nothing Then
                PreferencesEntity.SetValue(EntityName & ".Filter.CurrentDateRange", sender.row)
            End If

            ' In System view mode the list is never refreshed here. Custom, History and Note lists
            ' (also under the plug-in's names tHistory/tNote) refresh whatever view the host shows.
            ' The other tables refresh only when the host's current view matches their table, with
            ' the host handlers removed during the refresh and added back after it.
            If Not EntityViewMode = Utilities.GallanexEnumorators.EntityViewMode.System Then
                If HostTableName = ACTData.ACTTableName.Custom Or HostTableName = ACTData.ACTTableName.History Or HostTableName = ACTData.ACTTableName.Note Or HostTableName = ACTData.ACTTableName.tHistory Or HostTableName = ACTData.ACTTableName.tNote Then
                    RefreshList()
                Else
                    Select Case HostApplication.CurrentViewName
                        Case "Act.UI.IDashboardView"
                            Me.RemoveHostAppplicationHandlers()
                            RefreshList()
                            Me.AddHostAppplicationHandlers()

                        Case "Act.UI.IContactListView"
                            If HostTableName = ACTData.ACTTableName.Contact Then
                                Me.RemoveHostAppplicationHandlers()
                                RefreshList()
                                Me.AddHostAppplicationHandlers()
                            End If

                        Case "Act.UI.ICompanyListView"
                            If HostTableName = ACTData.ACTTableName.Company Then
                                Me.RemoveHostAppplicationHandlers()
                                RefreshList()
                                Me.AddHostAppplicationHandlers()
                            End If

                        Case "Act.UI.IGroupListView"
                            If HostTableName = ACTData.ACTTableName.Group Then
                                Me.RemoveHostAppplicationHandlers()
                                RefreshList()
                                Me.AddHostAppplicationHandlers()
                            End If

                        Case "Act.UI.IOpportunityView"
                            If HostTableName = ACTData.ACTTableName.Opportunity Then
                                Me.RemoveHostAppplicationHandlers()
                                RefreshList()
                                Me.AddHostAppplicationHandlers()
                            End If

                        Case "Act.UI.ITaskView"
                            If HostTableName = ACTData.ACTTableName.Task Then
                                Me.RemoveHostAppplicationHandlers()
                                RefreshList()
                                Me.AddHostAppplicationHandlers()
                            End If

                    End Select

                End If
            End If


        Catch ex As Exception
            LogError.Write(ex, "GridEX_DateRange_SelectionChanged")
        End Try
    End Sub

    Private Sub GridEX_DateRange_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX_DateRange.CellValueChanged
    End Sub

    ''' <summary>
    ''' Rebuilds the date-range rows, wraps each into a grid object keyed on the "KEY" field, and
    ''' sorts them by SortID from index 0 to Count - 1.
    ''' </summary>
    Private Sub BindDateRange(ByVal SetHandlerOnStartUp As Boolean)
        Try

            LoadXMLFile_DateRangeDefaults()

            AryDatesRange = New ArrayList
            For Each drColorRule As DataRow In dsDateRange.Tables("Rules").Rows
                AryDatesRange.Add(GridEx.GridExFunctions.GridExBase(GridEX_DateRange, drColorRule, 0, "KEY", Nothing))
            Next

            Utilities.Arrays.SortObjectCol(AryDatesRange, 0, AryDatesRange.Count - 1, "SortID")

            ' The grid is bound only while it has no data source. Later calls build a new
            ' AryDatesRange but leave the grid bound to the list it already has.
            If GridEX_DateRange.DataSource Is Nothing Then
                GridEX_DateRange.SetDataBinding(AryDatesRange, "")
            End If

            ' The toolbar combo is filled only in toolbar mode. Otherwise only the grid presents
            ' the date ranges.
            If ACTToolbarMode Then
                LoadDateRangeDropDown()
            End If


        Catch ex As Exception
            LogError.Write(ex, "BindDateRange")
        End Try
    End Sub

    Public Sub LoadDateRangeDropDown()
        Try
            ' Detaching the handler before changing the items keeps Items.Clear and the index
            ' restore from firing a date-range change. The handler is re-attached at the end, so
            ' repeated calls never subscribe it twice.
            If UiCommandManager1.Commands(mnuACT_DateRange.Key).GetUIComboBox IsNot Nothing Then
                RemoveHandler UiCommandManager1.Commands(Me.mnuACT_DateRange.Key).GetUIComboBox.SelectedIndexChanged, AddressOf Me.mnuACT_DateRangeDropDown_SelectedIndexChanged
            End If

            ' The combo is filled only when command bars exist and the ACT toolbar contains the
            ' date-range command.
            If UiCommandManager1.CommandBars.Count > 0 Then
                If UiCommandManager1.CommandBars(uiToolbarACT.Key).Commands.Contains(mnuACT_DateRange.Key) Then
                    Dim myUIComboBox As Janus.Windows.EditControls.UIComboBox = UiCommandManager1.CommandBars(uiToolbarACT.Key).Commands(mnuACT_DateRange.Key).GetUIComboBox
                    ' DropDownList style stops users typing a range that is not in the list.
                    myUIComboBox.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
                    If UiCommandManager1.Commands(mnuACT_DateRange.Key).GetUIComboBox IsNot Nothing Then
                        UiCommandManager1.Commands(Me.mnuACT_DateRange.Key).GetUIComboBox.DisplayMember = "Text"
                        UiCommandManager1.Commands(Me.mnuACT_DateRange.Key).GetUIComboBox.ValueMember = "Value"
                        UiCommandManager1.Commands(Me.mnuACT_DateRange.Key).GetUIComboBox.DataMember = "Value"
                    End If

                    ' The selected index is saved before the items are cleared so it can be
                    ' restored after the list is refilled.
                    Dim idx As Integer = UiCommandManager1.Commands(Me.mnuACT_DateRange.Key).GetUIComboBox.SelectedIndex
                    UiCommandManager1.Commands(Me.mnuACT_DateRange.Key).GetUIComboBox.Items.Clear()

                    ' Items follow the Rules table's row order, which is the order
                    ' LoadXMLFile_DateRangeDefaults adds them in, not the SortID order used for
                    ' AryDatesRange. Each row's Key is both the item's text and its value.
                    For Each drColorRule As DataRow In dsDateRange.Tables("Rules").Rows
                        Try
                            Dim item As New Janus.Windows.EditControls.UIComboBoxItem
                            item.Image = Nothing
                            item.Value = drColorRule("Key")
                            item.Text = drColorRule("Key")
                            UiCommandManager1.Commands(Me.mnuACT_DateRange.Key).GetUIComboBox.Items.Add(item)
                        Catch ex As Exception
                        End Try
                    Next

                    ' Any failure while restoring the index is ignored, and the combo keeps
                    ' whatever selection results. For example, a saved index of 3 with nineteen
                    ' items is restored as 3.
                    Try
                        If idx > UiCommandManager1.Commands(Me.mnuACT_DateRange.Key).GetUIComboBox.Items.Count Then
                            UiCommandManager1.Commands(Me.mnuACT_DateRange.Key).GetUIComboBox.SelectedIndex = UiCommandManager1.Commands(mnuLayoutDropDown.Key).GetUIComboBox.Items.Count - 1
                        Else
                            UiCommandManager1.Commands(Me.mnuACT_DateRange.Key).GetUIComboBox.SelectedIndex = idx
                        End If
                    Catch ex As Exception
                    End Try
                End If
            End If


            If UiCommandManager1.Commands(mnuACT_DateRange.Key).GetUIComboBox IsNot Nothing Then
                AddHandler UiCommandManager1.Commands(Me.mnuACT_DateRange.Key).GetUIComboBox.SelectedIndexChanged, AddressOf Me.mnuACT_DateRangeDropDown_SelectedIndexChanged
            End If
        Catch ex As Exception
            ' Errors here are logged under the label "LoadColumnDropDown".
            LogError.Write(ex, "LoadColumnDropDown")
        End Try
    End Sub

    ''' <summary>
    ''' No file is read here. The Rules table is cleared and refilled with nineteen fixed rows, so
    ''' repeated calls never duplicate them. In each row, Column2 and Key hold the same text, and
    ''' only "All Dates" has isEnabled set to True.
    ''' </summary>
    Private Sub LoadXMLFile_DateRangeDefaults()
        Try


            dsDateRange.Tables("Rules").Rows.Clear()

            Dim dr As DataRow

            dr = dsDateRange.Tables("Rules").NewRow
            dr("Column2") = "All Dates"
            dr("isEnabled") = True
            dr("Key") = "All Dates"
            dr("SortID") = 1
            dsDateRange.Tables("Rules").Rows.Add(dr)

            dr = dsDateRange.Tables("Rules").NewRow
            dr("Column2") = "Today"
            dr("isEnabled") = False
            dr("Key") = "Today"
            dr("SortID") = 2
            dsDateRange.Tables("Rules").Rows.Add(dr)

            dr = dsDateRange.Tables("Rules").NewRow
            dr("Column2") = "Tomorrow"
            dr("isEnabled") = False
            dr("Key") = "Tomorrow"
            dr("SortID") = 3
            dsDateRange.Tables("Rules").Rows.Add(dr)

            dr = dsDateRange.Tables("Rules").NewRow
            dr("Column2") = "Yesterday"
            dr("isEnabled") = False
            dr("Key") = "Yesterday"
            dr("SortID") = 4
            dsDateRange.Tables("Rules").Rows.Add(dr)

            dr = dsDateRange.Tables("Rules").NewRow
            dr("Column2") = "Past"
            dr("isEnabled") = False
            dr("Key") = "Past"
            dr("SortID") = 5
            dsDateRange.Tables("Rules").Rows.Add(dr)

            dr = dsDateRange.Tables("Rules").NewRow
            dr("Column2") = "Future"
            dr("isEnabled") = False
            dr("Key") = "Future"
            dr("SortID") = 6
            dsDateRange.Tables("Rules").Rows.Add(dr)

            dr = dsDateRange.Tables("Rules").NewRow
            dr("Column2") = "Today and Future"
            dr("isEnabled") = False
            dr("Key") = "Today and Future"
            dr("SortID") = 7
            dsDateRange.Tables("Rules").Rows.Add(dr)

            dr = dsDateRange.Tables("Rules").NewRow
            dr("Column2") = "Today and Next 7 days"
            dr("isEnabled") = False
            dr("Key") = "Today and Next 7 days"
            dr("SortID") = 8
            dsDateRange.Tables("Rules").Rows.Add(dr)

            dr = dsDateRange.Tables("Rules").NewRow
            dr("Column2") = "Today and Next 30 days"
            dr("isEnabled") = False
            dr("Key") = "Today and Next 30 days"
            dr("SortID") = 9
            dsDateRange.Tables("Rules").Rows.Add(dr)

            dr = dsDateRange.Tables("Rules").NewRow
            dr("Column2") = "Today and Last 7 days"
            dr("isEnabled") = False
            dr("Key") = "Today and Last 7 days"
            dr("SortID") = 8
            dsDateRange.Tables("Rules").Rows.Add(dr)

            dr = dsDateRange.Tables("Rules").NewRow
            dr("Column2") = "Today and Last 30 days"
            dr("isEnabled") = False
            dr("Key") = "Today and Last 30 days"
            dr("SortID") = 9
            dsDateRange.Tables("Rules").Rows.Add(dr)

            dr = dsDateRange.Tables("Rules").NewRow
            dr("Column2") = "Today and Past"
            dr("isEnabled") = False
            dr("Key") = "Today and Past"
            dr("SortID") = 10
            dsDateRange.Tables("Rules").Rows.Add(dr)

            dr = dsDateRange.Tables("Rules").NewRow
            dr("Column2") = "Last Week"
            dr("isEnabled") = False
            dr("Key") = "Last Week"
            dr("SortID") = 11
            dsDateRange.Tables("Rules").Rows.Add(dr)

            dr = dsDateRange.Tables("Rules").NewRow
            dr("Column2") = "Last Month"
            dr("isEnabled") = False
            dr("Key") = "Last Month"
            dr("SortID") = 12
            dsDateRange.Tables("Rules").Rows.Add(dr)

            dr = dsDateRange.Tables("Rules").NewRow
            dr("Column2") = "Current Week"
            dr("isEnabled") = False
            dr("Key") = "Current Week"
            dr("SortID") = 13
            dsDateRange.Tables("Rules").Rows.Add(dr)

            dr = dsDateRange.Tables("Rules").NewRow
            dr("Column2") = "Current Month"
            dr("isEnabled") = False
            dr("Key") = "Current Month"
            dr("SortID") = 14
            dsDateRange.Tables("Rules").Rows.Add(dr)

            dr = dsDateRange.Tables("Rules").NewRow
            dr("Column2") = "Next Week"
            dr("isEnabled") = False
            dr("Key") = "Next Week"
            dr("SortID") = 15
            dsDateRange.Tables("Rules").Rows.Add(dr)

            dr = dsDateRange.Tables("Rules").NewRow
            dr("Column2") = "Next Month"
            dr("isEnabled") = False
            dr("Key") = "Next Month"
            dr("SortID") = 16
            dsDateRange.Tables("Rules").Rows.Add(dr)

            dr = dsDateRange.Tables("Rules").NewRow
            dr("Column2") = "Custom..."
            dr("isEnabled") = False
            dr("Key") = "Custom..."
            dr("SortID") = 17
            dsDateRange.Tables("Rules").Rows.Add(dr)

        Catch ex As Exception
            ' A failure part way through leaves the rows added before it in the table.
            LogError.Write(ex, "LoadXMLFile_DateRangeDefaults")
        End Try
    End Sub
#End Region


End Class
