' Holds the list-view grid logic for a generic entity view: layout persistence, the second custom
' filter picklist, a refresh timer and the layout drop-down. Layout files are saved to and loaded
' from either the shared preference folder or the entity's local folder, and the file name depends
' on the split view mode. When no layout file exists, default columns are built, saved and then
' reloaded, with LayoutDefaultBuilding stopping that reload from building defaults again. Grid
' event handlers are detached while layouts or columns change and reattached afterwards. Picklist
' items come from the framework picklist or are built from opportunity, activity, note or history
' metadata.
#Region "Imports"
Imports System.Threading
Imports Act.Framework.Lookups
Imports Act.Shared
Imports Gallanex.Common.API
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.Dashboards
Imports Gallanex.Common.Data
Imports Gallanex.Common.Classes
Imports Gallanex.Common.WebServiceAPI
Imports Gallanex.Common.GridEx.GridExFunctions
Imports Microsoft.Win32
Imports System.Windows.Forms
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Act.Framework.Activities
Imports Act.Framework.PickLists
Imports Act.Framework.Opportunities
Imports Gallanex.Common.Classes.ACTData
Imports System.IO
Imports System.Collections
Imports System.Drawing
Imports Act.Framework
Imports Act.Framework.Histories
Imports Act.Framework.Notes
Imports Act.Framework.CustomEntities
Imports Act.Framework.AddressBooks
#End Region

Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

#Region "Variables"
    ''' <summary>
    ''' True only while LayoutAddColumnsDefault reloads the layout it has just saved;
    ''' LayoutLoadGridEx checks it so that a missing file during that reload does not start another
    ''' default build, which would recurse without end.
    ''' </summary>
    Private LayoutDefaultBuilding As Boolean

#End Region

#Region "Use in Generic Control"
    ''' <summary>
    ''' Binds the second custom filter grid to the picklist named in entity preferences, then
    ''' restores each row's check state from the selection string saved for the current field.
    ''' </summary>
    Private Sub BindPanelCustom2()
        Try
            ' Clears the previous binding before the new list is bound.
            GridEX_Custom2.SetDataBinding(Nothing, Nothing)
            GridEX_Custom2.SetDataBinding(GetPickListArray(PreferencesEntity.GetValue(EntityName & ".Filter.CurrentCustom2Picklist")), "items")

            ' The key is built in two steps: first the current field name is read, then its
            ' selection. For example, entity "Contact" with field "Status" reads
            ' "Contact.Filter2.Status.Selected".
            Dim FieldSelected As String = PreferencesEntity.GetValue(EntityName & ".Filter2." & PreferencesEntity.GetValue(EntityName & ".Filter.CurrentCustom2FieldName") & ".Selected")
            Select Case FieldSelected
                ' An empty value is treated like <<ALL>>, so a field with no saved selection
                ' starts with every row checked.
                Case "<<ALL>>", ""
                    GridEX_Custom2.CheckAllRecords()
                Case "<<NONE>>"
                    GridEX_Custom2.UnCheckAllRecords()
                Case Else
                    For Each CheckRow As Janus.Windows.GridEX.GridEXRow In GridEX_Custom2.GetRows
                        ' The selection string stores each value wrapped in colons, such as
                        ' ":Open::Won:"; a row is checked only when its value appears with a colon
                        ' on both sides, so "Won" does not match a stored ":Won Big:". The
                        ' comparison is case-sensitive.
                        CheckRow.IsChecked = FieldSelected.Contains(":" & CType(CheckRow.DataRow, Act.Framework.PickLists.PickListItem).Value.ToString & ":")
                    Next
            End Select

        Catch ex As Exception
            ' Any failure is logged and the grid keeps whatever binding and checks it had reached.
            LogError.Write(ex, "BindPanelCustom2")
        End Try
    End Sub

    ''' <summary>
    ''' Returns an ArrayList of PickListItem. It returns Nothing when not logged on or when an
    ''' exception is caught, and an empty list when the name is not a framework picklist and no
    ''' built-in case matches.
    ''' </summary>
    Private Function GetPickListArray(ByVal PickListName As String) As ArrayList
        If Not HostFramework.IsLoggedOn Then Return Nothing
        Try
            ' Shadow the Preferences for the pickilst - this is to enable the current names to default to
            ' the standardized name - command will not work
            If PickListName = "Contact ID_Status" Then PickListName = "Contact ID/Status"
            If PickListName = "Company ID_Status" Then PickListName = "Company ID/Status"

            Dim tmpPickLists As New ArrayList
            ' A named framework picklist takes precedence; values are only built from other
            ' metadata when this lookup returns Nothing.
            Dim tmpPickList As PickList = HostFramework.PickLists.GetPickList(PickListName)
            If tmpPickList IsNot Nothing Then
                For Each p As PickListItem In tmpPickList.Items
                    tmpPickLists.Add(p)
                Next
            Else
                ' The fallback is chosen by host table and then by the upper-cased name, so
                ' matching here ignores case, while the framework lookup above uses the name as
                ' given.
                Select Case HostTableName
                    Case ACTTableName.Opportunities
                        Select Case PickListName.ToUpper
                            Case "OPPORTUNITY PROCESS"
                                For Each p As Act.Framework.Opportunities.Process In HostFramework.StageManager.Processes
                                    Dim PL As PickListItem = Nothing
                                    ' Converting a missing description throws, so the item falls
                                    ' back to an empty second value and one bad record does not
                                    ' abort the whole list.
                                    Try
                                        PL = New PickListItem(p.Name.ToString, p.Description.ToString)
                                    Catch ex As Exception
                                        PL = New PickListItem(p.Name.ToString, "")
                                    End Try
                                    tmpPickLists.Add(PL)
                                Next
                            Case "OPPORTUNITY PRODUCT"
                                ' Product item numbers fill the second value, with the same empty
                                ' fallback when conversion fails.
                                For Each p As Act.Framework.Opportunities.Product In HostFramework.Products.GetProducts(Nothing)
                                    Dim PL As PickListItem = Nothing
                                    Try
                                        PL = New PickListItem(p.Name.ToString, p.ItemNumber.ToString)
                                    Catch ex As Exception
                                        PL = New PickListItem(p.Name.ToString, "")
                                    End Try
                                    tmpPickLists.Add(PL)
                                Next
                            Case "OPPORTUNITY STAGE"
                                ' Stages from every process are flattened into one list, so a
                                ' stage name used in two processes appears twice.
                                For Each p As Act.Framework.Opportunities.Process In HostFramework.StageManager.Processes
                                    For Each s As Act.Framework.Opportunities.Stage In p.Stages
                                        Dim PL As PickListItem = Nothing
                                        Try
                                            PL = New PickListItem(s.Name.ToString, s.Description.ToString)
                                        Catch ex As Exception
                                            PL = New PickListItem(s.Name.ToString, "")
                                        End Try
                                        tmpPickLists.Add(PL)
                                    Next
                                Next
                            Case "OPPORTUNITY STATUS"
                                ' Four fixed statuses are added in this order, using the
                                ' framework's preferred display string for each.
                                tmpPickLists.Add(New PickListItem(HostFramework.Opportunities.GetPreferredStatusString(OpportunityStatus.Open), ""))
                                tmpPickLists.Add(New PickListItem(HostFramework.Opportunities.GetPreferredStatusString(OpportunityStatus.ClosedWon), ""))
                                tmpPickLists.Add(New PickListItem(HostFramework.Opportunities.GetPreferredStatusString(OpportunityStatus.ClosedLost), ""))
                                tmpPickLists.Add(New PickListItem(HostFramework.Opportunities.GetPreferredStatusString(OpportunityStatus.Inactive), ""))
                        End Select
                    Case ACTTableName.Activities
                        Select Case PickListName.ToUpper
                            Case "ACTIVITY ACTIVITY_TYPE"
                                ' Activity types contribute only their names; the second value
                                ' stays empty.
                                For Each p As Act.Framework.Activities.ActivityType In HostFramework.Activities.GetActivityTypes(False)
                                    tmpPickLists.Add(New PickListItem(p.Name, ""))
                                Next
                            Case "ACTIVITY PRIORITY"
                                For Each p As Act.Framework.Activities.ActivityPriority In HostFramework.Activities.GetActivityPriorities(False)
                                    tmpPickLists.Add(New PickListItem(p.Name, ""))
                                Next
                        End Select
                    Case ACTTableName.Notes, ACTTableName.History
                        Select Case PickListName.ToUpper
                            ' "Created By" and "Edited By" match but add nothing, so they produce
                            ' an empty list.
                            Case "Created By".ToUpper
                            Case "Edited By".ToUpper
                            ' Yes/no fields get two literal items, "TRUE" and "FALSE".
                            Case "Has Attachments".ToUpper, "Private".ToUpper
                                tmpPickLists.Add(New PickListItem("TRUE", ""))
                                tmpPickLists.Add(New PickListItem("FALSE", ""))
                            Case "Types".ToUpper
                                ' Notes and History share this branch; the host table decides
                                ' whether history types or note types are listed.
                                If HostTableName = ACTTableName.History Then
                                    For Each p As Act.Framework.Histories.HistoryType In HostFramework.Histories.GetHistoryTypes
                                        tmpPickLists.Add(New PickListItem(p.Name, p.Description))
                                    Next
                                Else
                                    For Each p As Act.Framework.Notes.NoteType In HostFramework.Notes.GetNoteTypes
                                        tmpPickLists.Add(New PickListItem(p.Name, p.Description))
                                    Next
                                End If

                        End Select
                End Select
            End If
            Return tmpPickLists
        Catch ex As Exception
            ' The error is logged and execution falls through to return Nothing.
            LogError.Write(ex, "GetDynamicPickList")
        End Try
        Return Nothing
    End Function

#End Region

#Region "Timer"
    ''' <summary>
    ''' Refreshes only when the control is visible and no edit is in progress. Disabling the timer
    ''' first makes the refresh one-shot; otherwise the timer stays enabled and tries again on the
    ''' next tick.
    ''' </summary>
    Private Sub TimerRefresh_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimerRefresh.Tick
        If Me.Visible AndAlso Not EditingActive Then
            TimerRefresh.Enabled = False
            RefreshList()
        End If
    End Sub
#End Region

#Region "GridEx Specific"
    Private Sub GridExVisible(ByVal Visible As Boolean)
        Try
            SplitContainerGrid.Visible = Visible
        Catch ex As Exception
            LogError.Write(ex, "GridExVisible")
        End Try
    End Sub

    ''' <summary>
    ''' Skips when the grid has no columns, so an empty grid does not overwrite a saved layout. It
    ''' stores the sort criteria in preferences, then writes the layout. In shared mode the file
    ''' depends on the view mode (0 uses the both-view name); in local mode the list-view name is
    ''' always used in the entity's local folder.
    ''' </summary>
    Private Sub LayoutSaveGridEx()
        Try
            If usrGridExGeneric.GridEX.RootTable.Columns.Count = 0 Then Exit Sub
            SaveSortCriteriaToPreference()
            If Preferences.SharedPreferences Then
                If SplitContainerGetViewMode() = 0 Then
                    GridExSaveLayouts(PreferencesEntity.PreferenceFolderShared + CurrentGridExLayoutFileNameBothView, Me.usrGridExGeneric.GridEX)
                Else
                    GridExSaveLayouts(PreferencesEntity.PreferenceFolderShared + CurrentGridExLayoutFileNameListView, Me.usrGridExGeneric.GridEX)
                End If
            Else
                GridExSaveLayouts(Preferences.PreferenceFolderLocal(EntityName) + CurrentGridExLayoutFileNameListView, Me.usrGridExGeneric.GridEX)
            End If
        Catch ex As Exception
            LogError.Write(ex, "LayoutSaveGridEx")
        End Try
    End Sub

    ''' <summary>
    ''' Resolves the layout path the same way LayoutSaveGridEx does, so a save and the next load use
    ''' the same file. If the file is missing it builds default columns instead, unless that build
    ''' is already running.
    ''' </summary>
    Private Sub LayoutLoadGridEx()
        Try
            Dim My_COL1 As String = String.Empty
            Dim My_COL2 As String = String.Empty
            If Preferences.SharedPreferences Then
                If SplitContainerGetViewMode() = 0 Then
                    My_COL1 = PreferencesEntity.PreferenceFolderShared + CurrentGridExLayoutFileNameBothView
                Else
                    My_COL1 = PreferencesEntity.PreferenceFolderShared + CurrentGridExLayoutFileNameListView
                End If
            Else
                My_COL1 = Preferences.PreferenceFolderLocal(EntityName) + CurrentGridExLayoutFileNameListView
            End If
            If IO.File.Exists(My_COL1) Then
                ' Handlers are detached while the layout loads and restored in the Finally block,
                ' so events raised by loading do not reach this control's handlers.
                GridEXRemoveHandlers()
                Try
                ' The color-rule data members, host table, entity manager and virtual mode are
                ' passed through so the loaded columns are set up for this entity.
                GridExLoadLayouts(My_COL1, My_COL2, Me.usrGridExGeneric.GridEX, HostFramework, GetDataMembersColorRule(dsColorsRule), HostTableName, EntityManager, Me.VirtualMode)

                ' Touch scrolling doubles the scroll bar width from 16 to 32.
                If Preferences.GetValue("Windows8.TouchScroll") = "TRUE" Then
                    usrGridExGeneric.GridEX.ScrollBarWidth = 32
                Else
                    usrGridExGeneric.GridEX.ScrollBarWidth = 16
                End If

                ' The group-by box is shown when the loaded layout has any groups.
                If usrGridExGeneric.GridEX.RootTable.Groups.Count > 0 Then Me.usrGridExGeneric.GridEX.GroupByBoxVisible = True

                ' The current column is recorded only when there is exactly one sort key; with
                ' none or several, the previous value is kept.
                If usrGridExGeneric.GridEX.RootTable.SortKeys.Count = 1 Then CurrentGridEXColumn = Me.usrGridExGeneric.GridEX.RootTable.SortKeys(0).Column

                If Preferences.GetValue("Windows8.TouchScroll") = "TRUE" Then usrGridExGeneric.GridEX.ScrollBarWidth = 32

                'Set DisabledBackColor 
                Dim XXBackColor As Color = Color.FromArgb(240, 240, 240)
                Dim EditingCellBackColor As Color
                ' When highlighting is on, each column whose DataMember does not start with the
                ' entity name gets the grey back color 240,240,240, but only if it was white or
                ' matched EditingCellBackColor. For entity "Contact", a column "Company.Name"
                ' turns grey while "Contact.Name" does not.
                If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".ParentFields.HighLight") = "TRUE" Then
                    For Each XXX As Janus.Windows.GridEX.GridEXColumn In usrGridExGeneric.GridEX.RootTable.Columns
                        If Not XXX.DataMember.ToUpper.StartsWith(EntityName.ToUpper) Then
                            If XXX.CellStyle.BackColor = Color.White Or XXX.CellStyle.BackColor = EditingCellBackColor Then XXX.CellStyle.BackColor = XXBackColor
                        End If
                    Next
                Else
                    ' With highlighting off, only columns with exactly that grey are set back to
                    ' white; other custom colors stay as they are.
                    For Each XXX As Janus.Windows.GridEX.GridEXColumn In usrGridExGeneric.GridEX.RootTable.Columns
                        If XXX.CellStyle.BackColor = XXBackColor Then XXX.CellStyle.BackColor = Color.White
                    Next
                End If

                ' Automatic filter mode uses the grid's own filter row, so the separate filter
                ' panel is hidden. Otherwise the panel is refreshed only when the layout carries
                ' an applied filter.
                If usrGridExGeneric.GridEX.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic Then
                    FilterRowUpdateUI(usrGridExGeneric.GridEX.FilterMode)
                    uiPanelFilter.Visible = False
                Else
                    If usrGridExGeneric.GridEX.RootTable.FilterApplied IsNot Nothing Then FilterPanelUpdate(True)
                End If

                ' The total row is switched on after every load, whatever the layout file stored.
                usrGridExGeneric.GridEX.TotalRow = Janus.Windows.GridEX.InheritableBoolean.True
                Finally
                    GridEXAddHandlers()
                End Try
            ElseIf Not LayoutDefaultBuilding Then
                ' Building defaults saves a layout and then calls back into this method.
                LayoutAddColumnsDefault()
            End If
            ' Runs on both branches: the tag mode is updated and the sort criteria are reloaded
            ' from preferences after the layout.
            UpdatePanelTagMode()
            EntitySortCriteria = LoadSortCriteriaFromPreference()
            usrGridExGeneric.GridEX.Focus()
        Catch ex As Exception
            LogError.Write(ex, "LayoutLoadGridEx")
        End Try
    End Sub

    ''' <summary>
    ''' In virtual mode only one ID column is created, named from the entity, such as "CONTACTID".
    ''' Otherwise a per-table helper adds the columns. Notes, History and Relationships add none,
    ''' and any other table throws. The exception is caught and logged, and the Finally block
    ''' reattaches the handlers.
    ''' </summary>
    Private Sub LayoutAddColumnsFieldDescriptors()
        Try
            GridEXRemoveHandlers()
            If VirtualMode Then
                GridExColumnCreate(Me.usrGridExGeneric.GridEX, CType(1, Act.Framework.Database.FieldDataType), EntityName.ToUpper, EntityName.ToUpper & "ID", EntityName.ToUpper & "ID", EntityName.ToUpper & "ID", False)
            ElseIf HostFramework.IsLoggedOn Then
                Select Case HostTableName
                    Case ACTTableName.Notes

                    Case ACTTableName.History

                    Case ACTTableName.Groups
                        Gallanex.Common.Classes.Groups.AddColumnsFromFieldDescriptors(HostFramework, usrGridExGeneric.GridEX, False)
                    Case ACTTableName.Companies
                        Gallanex.Common.Classes.Companies.AddColumnsFromFieldDescriptors(HostFramework, usrGridExGeneric.GridEX, False)
                    Case ACTTableName.Contacts
                        Gallanex.Common.Classes.Contacts.AddColumnsFromFieldDescriptors(HostFramework, usrGridExGeneric.GridEX, False, False)
                    Case ACTTableName.Relationships

                    Case ACTTableName.Activities
                        Gallanex.Common.Classes.Activities.AddColumnsFromSQLTable(HostFramework, usrGridExGeneric.GridEX, False)
                    Case ACTTableName.Opportunities
                        Gallanex.Common.Classes.Opportunities.AddColumnsFromFieldDescriptors(HostFramework, usrGridExGeneric.GridEX, False, False)
                    Case ACTTableName.CustomSubEntity
                        Gallanex.Common.Classes.CustomSubEntity.AddColumnsFromFieldDescriptors(HostFramework, usrGridExGeneric.GridEX, EntityManager, False, False)
                    Case Else
                        Throw New Exception("OpenCustomizeColumns Error: DatabasesType is not supported. Type=" & HostTableName.ToString)
                End Select
            End If
        Catch ex As Exception
            LogError.Write(ex, "LayoutAddColumnsFieldDescriptors")
        Finally
            GridEXAddHandlers()
        End Try
    End Sub

    ''' <summary>
    ''' Builds the default columns for the host table, saves them as the current layout, then
    ''' reloads that file through LayoutLoadGridEx with LayoutDefaultBuilding set, so the load
    ''' cannot start a second default build.
    ''' </summary>
    Private Sub LayoutAddColumnsDefault()
        Try
            GridEXRemoveHandlers()
            ' Logs on with the startup database and user when no session is active; if that fails,
            ' no columns are added.
            If Not HostFramework.IsLoggedOn Then HostFrameworkLogOn(StartupPadfile, StartupUsername, Security.Decrypt(Startuppw))
            If HostFramework.IsLoggedOn Then
                Select Case HostTableName
                    ' Each case accepts several names for the same table.
                    Case ACTTableName.Activities, ACTTableName.Activity, ACTTableName.TBL_ACTIVITY
                        Gallanex.Common.Classes.Activities.AddColumnsForDefaultLayout(HostFramework, usrGridExGeneric.GridEX, True)
                    Case ACTTableName.Contacts, ACTTableName.Contact
                        ' Picker windows get their own set of contact columns.
                        If Me.EntityViewMode = GallanexEnumorators.EntityViewMode.PickerWindow Then
                            Gallanex.Common.Classes.Contacts.AddColumnsForDefaultLayoutPicker(HostFramework, usrGridExGeneric.GridEX, True)
                        Else
                            Gallanex.Common.Classes.Contacts.AddColumnsForDefaultLayout(HostFramework, usrGridExGeneric.GridEX, True)
                        End If
                    Case ACTTableName.Relationships, ACTTableName.tCon_x_Con
                        Gallanex.Common.Classes.Relationships.AddColumnsForDefaultLayout(HostFramework, usrGridExGeneric.GridEX, True)
                    Case ACTTableName.Companies, ACTTableName.Company
                        Gallanex.Common.Classes.Companies.AddColumnsForDefaultLayout(HostFramework, usrGridExGeneric.GridEX, True)
                    Case ACTTableName.CustomSubEntity, ACTTableName.tCustomSubEntity
                        Gallanex.Common.Classes.CustomSubEntity.AddColumnsForDefaultLayout(HostFramework, usrGridExGeneric.GridEX, EntityManager, True)
                    Case ACTTableName.Groups, ACTTableName.Group
                        Gallanex.Common.Classes.Groups.AddColumnsForDefaultLayout(HostFramework, usrGridExGeneric.GridEX, True)
                    Case ACTTableName.History, ACTTableName.tHistory
                        Gallanex.Common.Classes.Histories.AddColumnsForDefaultLayout(HostFramework, usrGridExGeneric.GridEX, True)
                    Case ACTTableName.Notes, ACTTableName.Note, ACTTableName.tNote
                        Gallanex.Common.Classes.Notes.AddColumnsForDefaultLayout(HostFramework, usrGridExGeneric.GridEX, True)
                    Case ACTTableName.Opportunities, ACTTableName.Opportunity
                        Gallanex.Common.Classes.Opportunities.AddColumnsForDefaultLayout(HostFramework, usrGridExGeneric.GridEX, True)
                End Select
            End If
            ' Handlers are reattached before saving, since LayoutLoadGridEx removes and re-adds
            ' them itself.
            GridEXAddHandlers()
            ' The save writes the file that the load reads next. If no columns were added, the
            ' save is skipped, the load finds no file, and the flag stops another default build.
            LayoutSaveGridEx()
            LayoutDefaultBuilding = True
            Try
                LayoutLoadGridEx()
            Finally
                ' Clearing the flag in Finally means later loads can build defaults again even if
                ' this load throws.
                LayoutDefaultBuilding = False
            End Try

            ' When the startup path contains "WEB" (in any case), a shared Web.layout is written
            ' once from the current grid and is not overwritten later.
            If Application.StartupPath.ToUpper.Contains("WEB") Then
                Dim WebWayOfLife As String = PreferencesEntity.PreferenceFolderShared + "Web.layout"
                If Not IO.File.Exists(WebWayOfLife) Then GridExSaveLayouts(PreferencesEntity.PreferenceFolderShared + "Web.layout", Me.usrGridExGeneric.GridEX)
            End If
        Catch ex As Exception
            LogError.Write(ex, "LayoutAddColumnsDefault")
            ' Handlers are reattached on failure so the grid does not stay without its event
            ' handlers.
            GridEXAddHandlers()
        End Try
    End Sub

    ''' <summary>
    ''' Refills the layout drop-down with the *.layout files in the shared or local preference
    ''' folder and selects the entry for the current layout. The selection handler is detached
    ''' during the refill, so clearing and reselecting do not switch layouts, and is reattached at
    ''' the end.
    ''' </summary>
    Public Sub LoadColumnDropDown()
        Try
            ' This changes combo value by default....
            If Me.UiCommandManager1.Commands(mnuLayoutDropDown.Key).GetUIComboBox IsNot Nothing Then RemoveHandler Me.UiCommandManager1.Commands(mnuLayoutDropDown.Key).GetUIComboBox.SelectedIndexChanged, AddressOf cboLayoutsGridEx_SelectedIndexChanged
            If Me.UiCommandManager1.CommandBars.Count > 0 Then
                ' The combo is only rebuilt when the V5 toolbar contains the layout drop-down
                ' command.
                If Me.UiCommandManager1.CommandBars(Me.uiToolbarV5.Key).Commands.Contains(mnuLayoutDropDown.Key) Then
                    Dim cboLayoutsGridEx As Janus.Windows.EditControls.UIComboBox = Me.UiCommandManager1.CommandBars(0).Commands(mnuLayoutDropDown.Key).GetUIComboBox
                    cboLayoutsGridEx.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList

                    If Me.UiCommandManager1.Commands(mnuLayoutDropDown.Key).GetUIComboBox IsNot Nothing Then
                        Me.UiCommandManager1.Commands(mnuLayoutDropDown.Key).GetUIComboBox.DisplayMember = "Text"
                        Me.UiCommandManager1.Commands(mnuLayoutDropDown.Key).GetUIComboBox.ValueMember = "Value"
                        Me.UiCommandManager1.Commands(mnuLayoutDropDown.Key).GetUIComboBox.DataMember = "Value"
                    End If

                    Dim MyFolderPath As String = String.Empty
                    If Preferences.SharedPreferences Then
                        MyFolderPath = PreferencesEntity.PreferenceFolderShared
                    Else
                        MyFolderPath = Preferences.PreferenceFolderLocal(EntityName)
                    End If

                    ' The previous index is kept as a fallback when the current layout file is not
                    ' among the files found.
                    Dim SelectedIndex As Integer = Me.UiCommandManager1.Commands(mnuLayoutDropDown.Key).GetUIComboBox.SelectedIndex
                    Me.UiCommandManager1.Commands(mnuLayoutDropDown.Key).GetUIComboBox.Items.Clear()
                    For Each FileInfo As IO.FileInfo In (New IO.DirectoryInfo(MyFolderPath)).GetFiles("*.layout")
                        ' A file that fails to add is skipped and the loop continues with the next
                        ' one.
                        Try
                            Dim cbo As New Janus.Windows.EditControls.UIComboBoxItem()
                            cbo.Image = imgMenu.Images("tb_Fields.png")
                            cbo.Value = FileInfo.Name
                            cbo.Text = Computer.JustFileNameNoExt(FileInfo.FullName)
                            Me.UiCommandManager1.Commands(mnuLayoutDropDown.Key).GetUIComboBox.Items.Add(cbo)
                            If SplitContainerGetViewMode() = 0 Then
                                ' The match ignores case and takes the index of the item just
                                ' added.
                                If FileInfo.Name.ToUpper = CurrentGridExLayoutFileNameBothView.ToUpper Then SelectedIndex = UiCommandManager1.Commands(mnuLayoutDropDown.Key).GetUIComboBox.Items.Count - 1
                            Else
                                If FileInfo.Name.ToUpper = CurrentGridExLayoutFileNameListView.ToUpper Then SelectedIndex = UiCommandManager1.Commands(mnuLayoutDropDown.Key).GetUIComboBox.Items.Count - 1
                            End If

                        Catch ex As Exception

                        End Try
                    Next

                    Try
                        ' If the earlier index is now past the end, the last item is selected;
                        ' with 5 as the old index and 3 files, index 2 is chosen. With no files
                        ' this sets -1, which clears the selection.
                        If SelectedIndex >= Me.UiCommandManager1.Commands(mnuLayoutDropDown.Key).GetUIComboBox.Items.Count Then
                            Me.UiCommandManager1.Commands(mnuLayoutDropDown.Key).GetUIComboBox.SelectedIndex = Me.UiCommandManager1.Commands(mnuLayoutDropDown.Key).GetUIComboBox.Items.Count - 1
                        Else
                            Me.UiCommandManager1.Commands(mnuLayoutDropDown.Key).GetUIComboBox.SelectedIndex = SelectedIndex
                        End If
                    Catch ex As Exception

                    End Try
                End If
            End If
            ' The handler is reattached even when the toolbar does not hold the command.
            If Me.UiCommandManager1.Commands(mnuLayoutDropDown.Key).GetUIComboBox IsNot Nothing Then AddHandler Me.UiCommandManager1.Commands(mnuLayoutDropDown.Key).GetUIComboBox.SelectedIndexChanged, AddressOf cboLayoutsGridEx_SelectedIndexChanged

        Catch ex As Exception
            LogError.Write(ex, "LoadColumnDropDown")
        End Try
    End Sub

#End Region

End Class
