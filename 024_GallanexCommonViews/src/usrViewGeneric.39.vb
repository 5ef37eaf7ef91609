' Manages the "show for" rule list, the chart and pivot panels, and saving and loading the main
' grid layout for a generic entity view. The rule list lives in oDSShowFor's "Rules" table, which
' is kept in an XML file: LoadXMLFile_ShowFor reads that file and seeds default rows, then writes
' it back and rereads it; BindAvailShowFor wraps the rows for GridEX_ShowFor; and each check
' change writes the file and rebinds. Chart and pivot layouts are created by the design buttons
' and saved under Preferences.PreferenceFolderShared with the ".CreatedDateByMonth" suffix, and
' RefreshChart and RefreshPivotGrid load them back. The visibility methods set a panel's Closed
' state before refreshing it, because each refresh returns early while its panel is closed.
#Region " Imports "

Imports System.IO
Imports System.Text.RegularExpressions
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.UI
Imports Act.Shared.Collections
Imports Act.Shared.Extensions
Imports Act.Shared.Extensions.Strings
Imports Act.Shared.Extensions.ActExtensions
Imports Janus.Windows.CalendarCombo
Imports Janus.Windows.FilterEditor
Imports Janus.Windows.GridEX
Imports Janus.Windows.UI.StatusBar
Imports Janus.Windows.UI.Tab
Imports Janus.Windows.UI.Dock
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.UI
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Janus.Windows.GridEX.GridEXView
Imports Janus.Data
Imports Janus.Windows.GridEX.GridEXExporter
Imports DevExpress.XtraCharts
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraCharts.Wizard
Imports DevExpress.Charts.Model
Imports DevExpress.XtraCharts.Native

#End Region

''' <summary>
''' Class containing code generic to any view control from clsViewHandler
''' </summary>
Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

#Region " Form Level objects "
    ''' <summary>
    ''' When True, LayoutLoadGridEx does not call LayoutAddColumnsDefault when no saved layout file
    ''' exists.
    ''' </summary>
    Private LayoutDefaultBuilding As Boolean

#End Region

    'Available Selection
    Private Sub GridEX_ShowFor_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEX_ShowFor.MouseDown
        ' The menu appears only for a right button press outside the filter row and the column
        ' headers. The three items are enabled and tagged with "GridEX_ShowFor" so the shared
        ' context menu records which grid it was opened from.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Select Case GridEX_ShowFor.HitTest(e.X, e.Y)
                Case GridArea.FilterRow
                Case GridArea.ColumnHeader
                Case Else
                    mnuSelectAll.Enabled = Janus.Windows.UI.InheritableBoolean.True
                    mnuSelectNone.Enabled = Janus.Windows.UI.InheritableBoolean.True
                    mnuSelectorRefresh.Enabled = Janus.Windows.UI.InheritableBoolean.True

                    mnuSelectAll.Tag = "GridEX_ShowFor"
                    mnuSelectNone.Tag = "GridEX_ShowFor"
                    mnuSelectorRefresh.Tag = "GridEX_ShowFor"

                    ContextMenuPanelGeneric.Show(Me)
            End Select
        End If
    End Sub
    Private Sub GridEX_ShowFor_dblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX_ShowFor.DoubleClick
    End Sub
    Private Sub GridEX_ShowFor_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX_ShowFor.CellValueChanged
        'GridEX_ShowFor rules

        Try
            ' Only clicks in the selector (checkbox) column change rules; edits in other columns
            ' are ignored.
            If e.Column.ActAsSelector Then

                Dim boolEnable As Boolean = False


                ' IsChecked of the current row is copied to isEnabled of every Rules row whose
                ' Column2 equals this row's key. Rows with a null Column2 are skipped, and if two
                ' rows share the same text, both are updated.
                boolEnable = Me.GridEX_ShowFor.GetRow.IsChecked

                Dim strKey As String = Me.GridEX_ShowFor.GetRow.DataRow.Key

                For Each oRowCurrent As DataRow In oDSShowFor.Tables("Rules").Rows
                    If Not oRowCurrent("Column2") Is DBNull.Value Then
                        If oRowCurrent("Column2") = strKey Then
                            oRowCurrent("isEnabled") = boolEnable
                        End If
                    End If

                Next

                'Save all the changes back to the xml file
                oDSShowFor.WriteXml(Preferences.ShowForFileName(EntityName), XmlWriteMode.WriteSchema)

                'Reload the datasource from the xml file
                BindAvailShowFor(Preferences.ShowForFileName(EntityName))

                ' The list refreshes at once unless exactly Ctrl or exactly Shift is held, as
                ' during a multi-select. In that case the flag is set so that one later refresh
                ' can cover all the clicks. Holding Ctrl+Shift together still refreshes at once.
                If System.Windows.Forms.Control.ModifierKeys <> Keys.Control And _
                    System.Windows.Forms.Control.ModifierKeys <> Keys.Shift Then
                    RefreshList()
                Else
                    NeedToRefreshAfterSelectingMultiples = True
                End If
            End If
        Catch ex As Exception
            ' Errors are logged and swallowed, so a failed write leaves the file and the grid
            ' unchanged without telling the user.
            LogError.Write(ex, "GridEX_ShowFor_CellValueChanged")
        End Try

    End Sub

    Private Sub GridEX_ShowFor_FormattingRow(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX_ShowFor.FormattingRow
    End Sub

    Private Sub GridEX_ShowFor_LoadingRow(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX_ShowFor.LoadingRow
        'The underlying row is a GridEXFormatCondition value, check the row when it is enabled
        If e.Row.RowType = RowType.Record Then e.Row.IsChecked = DirectCast(DirectCast(e.Row.DataRow, GridExFunctions.myGridEXFormatCondition), GridEXFormatCondition).Enabled
    End Sub

    ''' <summary>
    ''' Loads the rules from the preference file, wraps each Rules row through
    ''' GridExFunctions.GridExBase keyed on "Column2", and binds the resulting list to
    ''' GridEX_ShowFor. It is called again after every check change, so the grid always reflects the
    ''' file as it was just written.
    ''' </summary>
    Private Sub BindAvailShowFor(ByVal TypesFilename As String)
        Try
            'Lets bind the avail band to the list
            'Load up the the list on xml file
            LoadXMLFile_ShowFor(Preferences.ShowForFileName(EntityName))

            AryShowFor = New ArrayList

            Dim oGuidGridEx As Guid
            For Each oRowCurrent As DataRow In oDSShowFor.Tables("Rules").Rows
                AryShowFor.Add(GridExFunctions.GridExBase(Me.GridEX_ShowFor, oRowCurrent, 0, "Column2", oGuidGridEx))
            Next

            'Notice the DataMember has a "" and the binding is done to the array not the DataTabel.
            Me.GridEX_ShowFor.SetDataBinding(AryShowFor, "")
            Me.GridEX_ShowFor.Refresh()

        Catch ex As Exception
            LogError.Write(ex, "BindAvailShowFor")
        End Try

    End Sub
    ''' <summary>
    ''' TableName is the XML file path. Rows are cleared first because ReadXml adds rows to the
    ''' existing table; without the clear, every reload would duplicate them.
    ''' </summary>
    Private Sub LoadXMLFile_ShowFor(ByVal TableName As String)

        'Load up the show for file
        Try
            oDSShowFor.Tables("Rules").Rows.Clear()
            'If there is a file, read it and add what is missing
            If File.Exists(TableName) Then
                oDSShowFor.ReadXml(TableName)
            End If

            Dim boolInsertSystemDefaults As Boolean = False
            ' Contact, Product and CustomSubentity hosts always get defaults. Customization hosts
            ' get them only when an EntityManager is set, and other supported tables get none. An
            ' unsupported table throws into the catch below, so nothing is written back.
            Select Case HostTableName
                Case ACTTableName.Action
                    boolInsertSystemDefaults = False
                Case ACTTableName.Actionhistory
                    boolInsertSystemDefaults = False
                Case ACTTableName.Contact
                    boolInsertSystemDefaults = True
                Case ACTTableName.Product
                    boolInsertSystemDefaults = True
                Case ACTTableName.CustomSubentity
                    boolInsertSystemDefaults = True
                Case ACTTableName.Field
                    boolInsertSystemDefaults = False
                Case ACTTableName.Fieldhistory
                    boolInsertSystemDefaults = False
                Case ACTTableName.Resource
                    boolInsertSystemDefaults = False
                Case ACTTableName.Customization
                    If Not EntityManager Is Nothing Then boolInsertSystemDefaults = True
                Case Else
                    Throw New Exception("OpenCustomizeColumns Error: DatabasesType is not supported. Type=" & HostTableName.ToString)
            End Select


            If boolInsertSystemDefaults Then
                ' Defaults are seeded only when the file was missing or held no rules, so a user's
                ' saved rules are never replaced.
                If oDSShowFor.Tables("Rules").Rows.Count = 0 Then
                    Dim boolContacts As Boolean = False
                    Dim boolCompany As Boolean = False
                    Dim boolGroups As Boolean = False
                    Dim boolOpportunity As Boolean = False

                    If Not EntityManager Is Nothing Then
                        ' ParentEntity is a bit set, and each flag chooses one default row. For
                        ' example, Contact Or Group yields the CONTACTS and GROUPS rows. Without
                        ' an EntityManager, all four rows are added.
                        boolContacts = (EntityManager.ManagedEntity.ParentEntity And ACTGallanexParentEntity.Contact) = ACTGallanexParentEntity.Contact
                        boolCompany = (EntityManager.ManagedEntity.ParentEntity And ACTGallanexParentEntity.Company) = ACTGallanexParentEntity.Company
                        boolGroups = (EntityManager.ManagedEntity.ParentEntity And ACTGallanexParentEntity.Group) = ACTGallanexParentEntity.Group
                        boolOpportunity = (EntityManager.ManagedEntity.ParentEntity And ACTGallanexParentEntity.Opportunity) = ACTGallanexParentEntity.Opportunity
                    Else
                        boolContacts = True : boolCompany = True : boolGroups = True : boolOpportunity = True
                    End If

                    If boolContacts Then
                        'set defaults
                        Dim oRow As DataRow

                        oRow = oDSShowFor.Tables("Rules").NewRow
                        oRow("Column2") = "Contacts with " & EntityDisplayName
                        ' Only the Contacts rule starts enabled; the Companies, Groups and
                        ' Opportunities defaults start unchecked.
                        oRow("isEnabled") = True
                        oRow("SortID") = 0
                        oRow("Key") = "CONTACTS"
                        oDSShowFor.Tables("Rules").Rows.Add(oRow)
                    End If

                    If boolCompany Then
                        'set defaults
                        Dim oRow As DataRow

                        oRow = oDSShowFor.Tables("Rules").NewRow
                        oRow("Column2") = "Companies with " & EntityDisplayName
                        oRow("isEnabled") = False
                        oRow("SortID") = 0
                        oRow("Key") = "COMPANIES"
                        oDSShowFor.Tables("Rules").Rows.Add(oRow)
                    End If

                    If boolGroups Then
                        'set defaults
                        Dim oRow As DataRow

                        oRow = oDSShowFor.Tables("Rules").NewRow
                        oRow("Column2") = "Groups with " & EntityDisplayName
                        oRow("isEnabled") = False
                        oRow("SortID") = 0
                        oRow("Key") = "GROUPS"
                        oDSShowFor.Tables("Rules").Rows.Add(oRow)
                    End If

                    If boolOpportunity Then
                        'set defaults
                        Dim oRow As DataRow

                        oRow = oDSShowFor.Tables("Rules").NewRow
                        oRow("Column2") = "Opportunities with " & EntityDisplayName
                        oRow("isEnabled") = False
                        oRow("SortID") = 0
                        oRow("Key") = "OPPORTUNITIES"
                        oDSShowFor.Tables("Rules").Rows.Add(oRow)
                    End If


                    ' Marks the seeded rows as unchanged before they are written out.
                    oDSShowFor.Tables("Rules").AcceptChanges()

                End If

            End If

            ''Save down
            oDSShowFor.WriteXml(TableName, XmlWriteMode.WriteSchema)

            'Clear the table and reload it from the saved file.
            oDSShowFor.Tables("Rules").Rows.Clear()
            ''Read the file. Which should be right.
            oDSShowFor.ReadXml(TableName)
        Catch ex As Exception
            ' Whatever was seeded is written with its schema, then the table is cleared and
            ' reread, so the rows in memory are exactly what the file now holds.
            LogError.Write(ex, "LoadXMLFile_oDSShowFor")
        End Try
    End Sub


    Private Sub TimerRefresh_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerRefresh.Tick
        ' The refresh runs only while the control is visible. The timer is switched off first so
        ' each enabling gives a single refresh; while hidden it stays on and retries on the next
        ' tick.
        If Me.Visible = True Then
            TimerRefresh.Enabled = False
            RefreshList()
        End If
    End Sub
    Private Sub chkShowLabels_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
        Catch ex As Exception

        End Try
    End Sub
    Private Sub uiBtnOpenWizard_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnChartOpenDesign.Click
        Try
            ' Opens the chart wizard on ChartControl1, then saves the chart to the shared file
            ' that RefreshChart loads. The save happens however the dialog was closed.
            Dim MyChartWizard As New ChartWizard(ChartControl1)
            MyChartWizard.ShowDialog()
            ChartControl1.SaveToFile(Preferences.PreferenceFolderShared & EntityName & ".CreatedDateByMonth.chart")

        Catch ex As Exception
            LogError.Write(ex, "OpenWizard")
        End Try
    End Sub
    Private Sub uiBtnPivotOpenWizard_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Switches the pivot grid to the Excel 2007 customization form with all layouts
            ' allowed, and turns on field dragging.
            Me.PivotGridControl1.OptionsCustomization.CustomizationFormStyle = Customization.CustomizationFormStyle.Excel2007
            Me.PivotGridControl1.OptionsCustomization.CustomizationFormAllowedLayouts = Customization.CustomizationFormAllowedLayouts.All
            Me.PivotGridControl1.OptionsCustomization.AllowDrag = True

        Catch ex As Exception
            LogError.Write(ex, "uiBtnPivotOpenWizard_Click")
        End Try
    End Sub

    Private Sub uiBtnPivotDesign_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnPivotDesign.Click
        Try
            PivotDesign()

        Catch ex As Exception
            LogError.Write(ex, "Call PivotDesign")
        End Try


    End Sub
    ''' <summary>
    ''' Adds a pivot field for each column of the first sub-item table that has none yet, then saves
    ''' the full layout to the shared .piv file that RefreshPivotGrid restores.
    ''' </summary>
    Private Sub PivotDesign()

        Try
            For Each oColumnCurrent As DataColumn In Me.oDSEntitySubItems.Tables(0).Columns
                If Me.PivotGridControl1.Fields(oColumnCurrent.ColumnName) Is Nothing Then
                    ' The tests run in order, so the first match wins. With EntityName "Parts",
                    ' "Created Date" goes to the column area, "PartsID" to the data area and
                    ' "Record Manager" to the row area. A column that matches both CREATED and
                    ' PARTSID goes to the column area, and columns that match none get no field.
                    If oColumnCurrent.ColumnName.ToUpper.Contains("CREATED") Then
                        PivotGridControl1.Fields.Add(oColumnCurrent.ColumnName, PivotArea.ColumnArea) ' Date by moth
                    ElseIf oColumnCurrent.ColumnName.ToUpper.Contains(Me.EntityName.ToUpper & "ID") Then
                        PivotGridControl1.Fields.Add(oColumnCurrent.ColumnName, PivotArea.DataArea)  ' entity Name
                    ElseIf oColumnCurrent.ColumnName.ToUpper.Contains("RECORD MANAGER") Then
                        PivotGridControl1.Fields.Add(oColumnCurrent.ColumnName, PivotArea.RowArea)  ' Record manager
                    Else

                    End If
                End If
            Next

            PivotGridControl1.SaveLayoutToXml(Preferences.PreferenceFolderShared & EntityName & ".CreatedDateByMonth.piv", DevExpress.Utils.OptionsLayoutBase.FullLayout)

        Catch ex As Exception
            LogError.Write(ex, "uiBtnPivotDesign_Click")
        End Try

    End Sub
#Region " Grid Functions - NON DATASET SPECIFIC - ONLY GRIDEX "


    ''' <summary>
    ''' Sets whether SplitContainer1, which holds the grid, is visible. It takes the view mode and
    ''' the "Show Chart" and "Show Pivot" preferences into account, comparing them with the exact
    ''' text "TRUE".
    ''' </summary>
    Private Sub GridExVisible(ByVal Visible As Boolean)
        Try

            'Performance change for datagridex
            Visible = True


            If EntityViewMode = GallanexEnumorators.EntityViewMode.Create Then
                SplitContainer1.Visible = Visible
            ElseIf EntityViewMode = GallanexEnumorators.EntityViewMode.Edit Then
                SplitContainer1.Visible = Visible
            Else
                If PreferencesEntity.GetValue("Show Chart") <> "TRUE" And PreferencesEntity.GetValue("Show Pivot") <> "TRUE" Then
                    SplitContainer1.Visible = True
                Else
                    SplitContainer1.Visible = Visible
                End If
            End If

            Exit Sub
        Catch ex As Exception
            LogError.Write(ex, "GridExVisible")
        End Try
    End Sub


    ''' <summary>
    ''' In Create mode the chart panel is always closed. Otherwise Closed is set before RefreshChart
    ''' because RefreshChart returns early while the panel is closed.
    ''' </summary>
    Private Sub ChartVisible(ByVal Visible As Boolean)
        Try

            If EntityViewMode = GallanexEnumorators.EntityViewMode.Create Then
                uiPanelChart.Closed = True
            Else

                uiPanelChart.Closed = Not Visible
                uiPanelChart.Text = EntityName & " chart"
                RefreshChart()
                If uiPanelChart.Closed = False Then
                    ' When neither the grid nor the pivot preference is "TRUE", the chart is the
                    ' only view, so its parent group, or the panel itself when ungrouped, is
                    ' docked to fill the control.
                    If PreferencesEntity.GetValue("Show Grid") <> "TRUE" And PreferencesEntity.GetValue("Show Pivot") <> "TRUE" Then


                        If Not uiPanelChart.ParentGroup Is Nothing Then
                            DirectCast(uiPanelChart.ParentGroup, UIPanelBase).DockStyle = PanelDockStyle.Fill
                        Else
                            uiPanelChart.DockStyle = PanelDockStyle.Fill

                        End If

                    Else
                    End If

                End If
            End If
            Exit Sub
        Catch ex As Exception
            LogError.Write(ex, "ChartVisible")
        End Try
    End Sub
    ''' <summary>
    ''' Works like ChartVisible for the pivot panel. It closes the panel in Create mode, otherwise
    ''' sets Closed, then the caption, then refreshes, and fills the space when the pivot is the
    ''' only view.
    ''' </summary>
    Private Sub PivotGridVisible(ByVal Visible As Boolean)
        Try

            If EntityViewMode = GallanexEnumorators.EntityViewMode.Create Then
                uiPanelPivot.Closed = True
            Else
                uiPanelPivot.Closed = Not Visible
                uiPanelPivot.Text = EntityName & " Pivot table"
                RefreshPivotGrid()
                If uiPanelPivot.Closed = False Then
                    If PreferencesEntity.GetValue("Show Grid") <> "TRUE" And PreferencesEntity.GetValue("Show Chart") <> "TRUE" Then

                        If uiPanelPivot.ParentGroup Is Nothing Then
                            uiPanelPivot.DockStyle = PanelDockStyle.Fill
                        Else
                            DirectCast(uiPanelPivot.ParentGroup, UIPanelBase).DockStyle = PanelDockStyle.Fill
                        End If
                    Else
                        ' When other views are also shown, a pivot panel that sits in a group and
                        ' is not docked to the right has its group set to fill.
                        If Not uiPanelPivot.ParentGroup Is Nothing And uiPanelPivot.DockStyle <> PanelDockStyle.Right Then
                            If uiPanelPivot.ParentGroup Is Nothing Then
                                uiPanelPivot.DockStyle = PanelDockStyle.Fill
                            Else
                                DirectCast(uiPanelPivot.ParentGroup, UIPanelBase).DockStyle = PanelDockStyle.Fill
                            End If
                        End If
                    End If

                End If
            End If
            Exit Sub
        Catch ex As Exception
            LogError.Write(ex, "PivotGridVisible")
        End Try
    End Sub

    Private Sub uiPanelChart_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiPanelChart.VisibleChanged
        Try
            If PreferencesEntity Is Nothing Then Exit Sub

        Catch ex As Exception
            LogError.Write(ex, "uiPanelChart_VisibleChanged")
        End Try
    End Sub
#End Region

#Region " Chart Control "

    ''' <summary>
    ''' Binds the pivot grid to the first sub-item table. It restores the saved .piv layout when one
    ''' exists, and otherwise adds default fields by the same column-name rules as PivotDesign,
    ''' without saving them.
    ''' </summary>
    Private Sub RefreshPivotGrid()
        'This is to display Pivot
        'This coding to create default Pivot Table design layout
        'you can use uiBtnPivotOpenWizard_Click to view the design module


        Try

            ' Not applies to the whole comparison, so this exits when the panel is closed and
            ' nothing is bound until it opens.
            If Not uiPanelPivot.Closed = False Then Exit Sub

            ' With no tables loaded yet, the pivot keeps its previous data source.
            If Not oDSEntitySubItems.Tables.Count = 0 Then

                Me.PivotGridControl1.DataSource = oDSEntitySubItems.Tables(0)

                If File.Exists(Preferences.PreferenceFolderShared & EntityName & ".CreatedDateByMonth.piv") Then
                    'If the table is only created day layout design

                    Me.PivotGridControl1.RestoreLayoutFromXml(Preferences.PreferenceFolderShared & EntityName & ".CreatedDateByMonth.piv", DevExpress.Utils.OptionsLayoutBase.FullLayout)
                Else
                    For Each oColumnCurrent As DataColumn In Me.oDSEntitySubItems.Tables(0).Columns
                        If Me.PivotGridControl1.Fields(oColumnCurrent.ColumnName) Is Nothing Then
                            If oColumnCurrent.ColumnName.ToUpper.Contains("CREATED") Then
                                PivotGridControl1.Fields.Add(oColumnCurrent.ColumnName, PivotArea.ColumnArea) ' Date by moth
                            ElseIf oColumnCurrent.ColumnName.ToUpper.Contains(Me.EntityName.ToUpper & "ID") Then
                                PivotGridControl1.Fields.Add(oColumnCurrent.ColumnName, PivotArea.DataArea)  ' entity Name
                            ElseIf oColumnCurrent.ColumnName.ToUpper.Contains("RECORD MANAGER") Then
                                PivotGridControl1.Fields.Add(oColumnCurrent.ColumnName, PivotArea.RowArea)  ' Record manager
                            Else

                            End If
                        End If
                    Next
                End If


            End If


        Catch ex As Exception
            LogError.Write(ex, "RefreshPivotGrid")
        End Try

    End Sub
    ''' <summary>
    ''' Loads the saved chart file and rebinds it to the "EntityItems" table. Note that this is a
    ''' different table reference from Tables(0), which the pivot uses. Without a saved file, the
    ''' chart title is reset to EntityName.
    ''' </summary>
    Private Sub RefreshChart()
        'This is to display chart
        'This coding to create default chart title and shows all series number fields in chart.
        'you can use uiBtnOpenWizard_Click to view the design module
        Try

            If Not uiPanelChart.Closed = False Then Exit Sub

            If Not oDSEntitySubItems.Tables.Count = 0 Then
                If File.Exists(Preferences.PreferenceFolderShared & EntityName & ".CreatedDateByMonth.chart") Then
                    'This is to display chart if chart file has already created
                    Me.ChartControl1.LoadFromFile(Preferences.PreferenceFolderShared & EntityName & ".CreatedDateByMonth.chart")
                    ' The data source is set after LoadFromFile, so the saved design is shown with
                    ' the current records.
                    Me.ChartControl1.DataSource = oDSEntitySubItems.Tables("EntityItems")
                Else
                    Dim ct As New DevExpress.XtraCharts.ChartTitle
                    ct.Text = EntityName
                    ' The titles are cleared first, so repeated refreshes leave only one title.
                    Me.ChartControl1.Titles.Clear()
                    Me.ChartControl1.Titles.Add(ct)

                    ' For "PARTS", a chart that is bound but has no series opens the wizard. The
                    ' wizard saves the chart file, so later refreshes take the saved-file branch
                    ' instead.
                    If EntityName.ToUpper = "PARTS" Then
                        'If the table is parts table only created day layout design
                        If Me.ChartControl1.Series.Count = 0 And Not Me.ChartControl1.DataSource Is Nothing Then
                            uiBtnOpenWizard_Click(Me, Nothing)
                        End If
                    Else
                        If Me.ChartControl1.Series.Count = 0 And Not Me.ChartControl1.DataSource Is Nothing Then
                            Dim intPosition As Integer = 0
                            For Each oColCurrent As DataColumn In Me.oDSEntitySubItems.Tables("EntityItems").Columns
                                If oColCurrent.DataType Is Type.GetType("System.Decimal") Or oColCurrent.DataType Is Type.GetType("System.Int32") Then

                                    If oColCurrent.Caption.ToUpper <> EntityName.ToUpper & " PositionInList".ToUpper And oColCurrent.Caption.ToUpper <> EntityName.ToUpper & " ColorInList".ToUpper Then
                                        If oColCurrent.Caption.ToUpper.Contains(EntityName.ToUpper) Then
                                        End If
                                    End If
                                End If
                            Next
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "ChartRefresh")
        End Try
    End Sub
#End Region

#Region " Grid Layouts "
    ''' <summary>
    ''' Saves the main grid layout to the same path that LayoutLoadGridEx reads. Shared preferences
    ''' use the shared folder with a name that depends on the splitter mode; private preferences
    ''' always use the list-view name in the user's folder.
    ''' </summary>
    Private Sub LayoutSaveGridEx()
        Try
            ' A grid with no columns is not saved, so an empty layout is never written over a
            ' saved one.
            If Me.usrGridExGeneric.GridEX.RootTable.Columns.Count = 0 Then Exit Sub
            If Me.PreferencesEntity.SharedPreferences Then
                If Me.SplitContainerGetViewMode = SplitterMode.BothView Then
                    'Save to BothView
                    GridExSaveLayouts(Me.PreferencesEntity.PreferenceFolderShared & Me.CurrentGridExLayoutFileNameBothView, Me.usrGridExGeneric.GridEX)
                Else
                    GridExSaveLayouts(Me.PreferencesEntity.PreferenceFolderShared & Me.CurrentGridExLayoutFileNameListView, Me.usrGridExGeneric.GridEX)

                End If
            Else
                GridExSaveLayouts(Me.PreferencesEntity.PreferenceFolder & Me.CurrentGridExLayoutFileNameListView, Me.usrGridExGeneric.GridEX)

            End If
        Catch ex As Exception
            LogError.Write(ex, "LayoutSaveGridEx")
        End Try
    End Sub

    Private Sub LayoutLoadGridEx()
        'Strict Sequence.
        'layout load current layout load
        'filter layouts
        'sort layouts
        Try

            Dim strGridExLayoutFileNameOld As String = String.Empty
            Dim strGridExLayoutFileNameListView As String = String.Empty

            ' Builds the path the same way LayoutSaveGridEx does, so a load reads back what the
            ' last save wrote in the same mode.
            If PreferencesEntity.SharedPreferences Then
                If Me.SplitContainerGetViewMode = SplitterMode.BothView Then
                    strGridExLayoutFileNameOld = Me.PreferencesEntity.PreferenceFolderShared & CurrentGridExLayoutFileNameBothView
                Else
                    strGridExLayoutFileNameOld = Me.PreferencesEntity.PreferenceFolderShared & CurrentGridExLayoutFileNameListView
                End If
            Else
                strGridExLayoutFileNameOld = Me.PreferencesEntity.PreferenceFolder & CurrentGridExLayoutFileNameListView
            End If


            If File.Exists(strGridExLayoutFileNameOld) Then
                ' The color-rule data members, host table and entity manager are passed along with
                ' the saved layout. When the layout has exactly one sort key, that column becomes
                ' CurrentGridEXColumn.
                GridExLoadLayouts(strGridExLayoutFileNameOld, strGridExLayoutFileNameListView, Me.usrGridExGeneric.GridEX, HostFramework, GetDataMembersColorRule(oDSColorsRule), HostTableName, Me.EntityManager)
                If Me.usrGridExGeneric.GridEX.RootTable.SortKeys.Count = 1 Then
                    CurrentGridEXColumn = Me.usrGridExGeneric.GridEX.RootTable.SortKeys.Item(0).Column
                End If
            ElseIf Not LayoutDefaultBuilding Then
                LayoutAddColumnsDefault()
            End If

            If EntityViewMode = GallanexEnumorators.EntityViewMode.View Then

            End If

            ' In automatic filter mode the filter row UI is updated and the query filter panel is
            ' closed. Otherwise, the query panel UI is updated only when the root table has a
            ' filter applied.
            If Me.usrGridExGeneric.GridEX.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic Then
                UpdateFilterRowUI(Me.usrGridExGeneric.GridEX.FilterMode)
                Me.usrGridExGeneric.uiPanelFilter.Closed = True
            Else
                If Not Me.usrGridExGeneric.GridEX.RootTable.FilterApplied Is Nothing Then
                    UpdateQueryPanelUI(False)
                End If
            End If

            UpdatePanelTagMode()
            UpdateSortOrderACT()

        Catch ex As Exception

            LogError.Write(ex, "usrVuewGenericLoadGridExLayouts")
        End Try

    End Sub

#End Region

End Class
