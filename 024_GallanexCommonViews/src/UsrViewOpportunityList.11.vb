' Keeps the opportunity list's color rules and its process and stage filter tree in XML preference
' files and applies them to the list. User color rules are read from their file, which is seeded
' with two defaults when it is absent. They are turned into format conditions, sorted and shown in
' a checkable grid, and the enabled ones go onto the opportunity grid. Fixed rules from a second
' file follow, and outside Lite builds an optional cleared-items rule comes last. Ticking a rule
' rewrites its file and refreshes the list. The process file is first matched against the host
' framework's processes and stages, then fills a tri-state tree whose check changes are written
' straight back.
Imports System.IO
Imports System.Collections
Imports Janus.Data

Imports Gallanex.Common
Imports Gallanex.Common.Core
Imports Gallanex.Common.UI
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Data
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.ExtensionMethods
Imports Gallanex.Common.Toolkit.Win
Imports Janus.Windows.GridEX

Partial Public Class UsrViewOpportunityList
    Inherits System.Windows.Forms.UserControl

#If Not CONFIG = "Lite" Then
    Private HostApplication As Act.UI.ActApplication  'the ACT! application
#End If
    ''' <summary>
    ''' Supplies the processes, stages and user preferences read below; the process methods use it
    ''' without a null check.
    ''' </summary>
    Private HostFramework As Act.Framework.ActFramework  'the ACT! framework
   
    ''' <summary>
    ''' Supplies the three XML file paths and the "Show Cleared Tasks" setting; every load and write
    ''' below goes to these paths, not to the filename arguments.
    ''' </summary>
    Private PreferencesOLP As Preferences_OpportunityList

    ''' <summary>
    ''' Fixed color rules from the OpportunityID file; they are added to the opportunity grid after
    ''' the user rules and never appear in the rules grid.
    ''' </summary>
    Friend oDSOpportunityID As Rules
    ''' <summary>
    ''' User-editable color rules; rows of its "Rules" table carry Key, Column2, isEnabled and
    ''' FormatStyle_* columns and are shared by loading, binding, the checkbox handler and
    ''' GetDataMembersColorRule.
    ''' </summary>
    Friend oDSTasksColorsRules As Rules
    ''' <summary>
    ''' One row per process and per stage, keyed by ID; Value1 holds the check-state code written by
    ''' usrSettingsProcess_CheckChanged (0 unchecked, 1 undefined, 2 checked, 3 indeterminate).
    ''' </summary>
    Friend oDSOpportunityProcess As Rules
    ''' <summary>
    ''' Format conditions built from the user rule rows, sorted and bound to GridEXColorRules; each
    ''' item is the object the row events cast e.Row.DataRow to.
    ''' </summary>
    Friend AryOpportunityColorRules As ArrayList
    ''' <summary>
    ''' Owns GridEX_Opps, the grid whose root-table FormatConditions receive every rule.
    ''' </summary>
    Friend usrGridExOpps As usrGridExOpps


   
    ''' <summary>
    ''' Set instead of refreshing when a rule is toggled with Control or Shift held, marking that
    ''' the refresh was put off.
    ''' </summary>
    Private NeedToRefreshAfterSelectingMultiples As Boolean 'is Refresh needed ?

#Region " Color Rules ; LOAD PREFERENCES PROCESS "


    ''' <summary>
    ''' Shows one node per process with its stages as children; its CheckChanged writes states back
    ''' to the process file.
    ''' </summary>
    Friend WithEvents usrProcessTreeView As TriStateTreeView
    Friend WithEvents Opportunities As System.Data.DataTable
    Friend WithEvents mnuSelectAll As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSelectNone As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSelectorRefresh As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSelectTeams As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ContextMenuDates As Janus.Windows.UI.CommandBars.UIContextMenu
    Friend WithEvents Tasks As System.Data.DataTable
    ''' <summary>
    ''' Lists AryOpportunityColorRules, one row per rule, with a selector checkbox that enables or
    ''' disables it.
    ''' </summary>
    Friend WithEvents GridEXColorRules As Janus.Windows.GridEX.GridEX
#Region "GridEX Color Rules"
    ''' <summary>
    ''' Prepares the shared context menu for this grid: Select All, Select None and Refresh are
    ''' enabled and tagged "GridEX_ColorRules", and the teams entry is hidden.
    ''' </summary>
    Public Sub GridEX_ColorRules_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEXColorRules.MouseDown
       
        If e.Button = MouseButtons.Right Then
            Dim hti As GridArea = GridEXColorRules.HitTest(e.X, e.Y)
            ' Right-clicks on the two hit-test areas checked here open no menu.
            If hti = 14 Then Exit Sub
            If hti = 4 Then Exit Sub
            mnuSelectAll.Enabled = Janus.Windows.UI.InheritableBoolean.True
            mnuSelectNone.Enabled = Janus.Windows.UI.InheritableBoolean.True
            mnuSelectorRefresh.Enabled = Janus.Windows.UI.InheritableBoolean.True
            mnuSelectTeams.Visible = Janus.Windows.UI.InheritableBoolean.False
            mnuSelectAll.Tag = "GridEX_ColorRules"
            mnuSelectNone.Tag = "GridEX_ColorRules"
            mnuSelectorRefresh.Tag = "GridEX_ColorRules"
            ContextMenuDates.Show(Me)
        End If
    End Sub

    Private Sub GridEX_ColorRules_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEXColorRules.DoubleClick
        ' Current row and first visible row are read late-bound from sender, so sender must be the
        ' GridEX.
        OpenColorRules(sender.Row, sender.FirstRow)
    End Sub
    Private Sub GridEX_ColorRules_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEXColorRules.CellValueChanged
        Try
            ' Only changes in the selector checkbox column count; other cell edits are ignored.
            If e.Column.ActAsSelector Then
                Dim ColorIsEnabled As Boolean = False
                ColorIsEnabled = GridEXColorRules.GetRow.IsChecked
                Dim ColorValueToFind As String = GridEXColorRules.GetRow.DataRow.Key
                ' Every row with the matching key is updated, so duplicated keys change together.
                For Each oRow As DataRow In oDSTasksColorsRules.Tables("Rules").Rows
                    If oRow("Key") = ColorValueToFind Then
                        oRow("isEnabled") = ColorIsEnabled
                    End If
                Next

                ' Saved at once with its schema, so the next LoadXMLFile_ColorRules reads back the
                ' same state and column types.
                oDSTasksColorsRules.WriteXml(PreferencesOLP.xmlFileNameColorRules, XmlWriteMode.WriteSchema)
                ' Only exactly Control or exactly Shift puts off the refresh; any other modifier
                ' state, including both keys together, refreshes at once.
                If (Windows.Forms.Control.ModifierKeys <> Keys.Control) And (Windows.Forms.Control.ModifierKeys <> Keys.Shift) Then
                    RefreshOpportunityListPlus()
                Else
                    NeedToRefreshAfterSelectingMultiples = True
                    '   ColorRules: Don't refresh now, to keep history when using CTRL or SHIFT
                End If
            End If
        Catch errExec As Exception
            LogError.Write(errExec, "GridEX_ColorRules_CellValueChanged")
        End Try
    End Sub
    Private Sub GridEX_ColorRules_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEXColorRules.FormattingRow
        Try
            ' Each rule row is drawn with a copy of its own FormatStyle, so the grid previews the
            ' colors the rule applies.
            If e.Row.RowType = RowType.Record Then
                Dim myColorCleared As GridExFunctions.myGridEXFormatCondition
                myColorCleared = e.Row.DataRow
                e.Row.RowStyle = New Janus.Windows.GridEX.GridEXFormatStyle(myColorCleared.FormatStyle)
            End If
        Catch execErr As Exception
            LogError.Write(execErr, "GridEX_ColorRules_FormattingRow")
        End Try
    End Sub
    Private Sub GridEX_ColorRules_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEXColorRules.LoadingRow
        Try
            If e.Row.RowType = RowType.Record Then
                Dim myCurrentColor As GridExFunctions.myGridEXFormatCondition
                myCurrentColor = e.Row.DataRow
                ' The checkbox starts from the rule's Enabled flag, matching the isEnabled value
                ' it was built from.
                e.Row.IsChecked = myCurrentColor.Enabled
            End If
        Catch ErrDef As Exception
            LogError.Write(ErrDef, "GridEX_ColorRules_LoadingRow")
        End Try

    End Sub
#End Region

#End Region


    ''' <summary>
    ''' Reloads both rule files before rebuilding, so the grids always reflect what is on disk;
    ''' ColorFilename is used only in the error log.
    ''' </summary>
    Public Sub BindColorsGridEx(ByVal ColorFilename As String, ByVal lUpdateSchedule As Boolean)
        Try
            Me.LoadXMLFile_ColorRules(PreferencesOLP.xmlFileNameColorRules)
            Me.LoadXMLFile_OpportunityID(PreferencesOLP.xmlFileNameOpportunityID)
            AryOpportunityColorRules = New ArrayList

            'Preference TaskColorRules GridEX_Color

            For Each oRow As DataRow In oDSTasksColorsRules.Tables("Rules").Rows
                Try
                    ' A row that cannot be converted is disabled and accepted in memory only,
                    ' since the file is not rewritten here; the message names its Column2, or
                    ' "unknown" when that is null.
                    AryOpportunityColorRules.Add(GridExFunctions.GridExBaseCon(usrGridExOpps.GridEX_Opps, oRow, 0))
                Catch ex As Exception
                    oRow("isEnabled") = False
                    oRow.AcceptChanges()
                    If oRow("Column2") Is System.DBNull.Value Then
                        MessageBox.Show("Could not apply color rule: unknown.", "Color Rule", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        MessageBox.Show("Could not apply color rule: " + oRow("Column2") + ".", "Color Rule", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                 End Try
            Next

            Dim ci As System.Globalization.CompareInfo
            ci = System.Globalization.CultureInfo.InvariantCulture.CompareInfo

            ' Invariant-culture string sort gives the rules grid the same order whatever the
            ' user's culture.
            Dim OpportunityColumnSorter As New GridEx.Sorting.ColumnKeySort(ci, System.Globalization.CompareOptions.StringSort)
            AryOpportunityColorRules.Sort(OpportunityColumnSorter)
            GridEXColorRules.SetDataBinding(AryOpportunityColorRules, "")


            ' Clearing first lets this method run again without stacking conditions; the sorted
            ' list is bound in full, but only enabled rules reach the opportunity grid.
            Me.usrGridExOpps.GridEX_Opps.RootTable.FormatConditions.Clear()
            Dim myCurrentColor As GridExFunctions.myGridEXFormatCondition
            For Each myCurrentColor In AryOpportunityColorRules
                Try
                    If CType(myCurrentColor, Janus.Windows.GridEX.GridEXFormatCondition).Enabled Then
                        Me.usrGridExOpps.GridEX_Opps.RootTable.FormatConditions.Add(myCurrentColor)
                    End If
                Catch ErrFormatConditionsColors As System.Exception
                    Dim Msg As String = ErrFormatConditionsColors.Message
                    ' Adding a condition whose name already exists is ignored silently; any other
                    ' failure is logged and the loop continues.
                    If Msg = "Value does not fall within the expected range." Then
                        'assume that this error is the fact that ACT.FW.Add might 
                        'cause the exception "Value does not fall within the expected range."
                        'when there is already a FormatCondition with the same name
                    Else
                        LogError.Write(ErrFormatConditionsColors, "GridExBindArray:oDSFilesColors")
                    End If
                End Try
            Next


        Catch ex As Exception
            LogError.Write(ex, "BindColorsGridEx : " & ColorFilename)
        End Try

        '----------------------------------------------------------------
        'These color rules cannot be CHANGED by the users
        '----------------------------------------------------------------
        Dim oDSRulesColor As DataRow
        ' Runs even when the block above failed, and each fixed rule is added in its own Try so
        ' one bad row does not stop the rest; rows are not filtered on isEnabled here.
        For Each oDSRulesColor In oDSOpportunityID.Tables("Rules").Rows
            Try
                Me.usrGridExOpps.GridEX_Opps.RootTable.FormatConditions.Add(GridExFunctions.GridExBaseCon(usrGridExOpps.GridEX_Opps, oDSRulesColor, 0))
            Catch ex As Exception
                Dim Msg As String = ex.Message
                If Msg = "Value does not fall within the expected range." Then
                    'assume that this error is the fact that ACT.FW.Add might 
                    'cause the exception "Value does not fall within the expected range."
                    'when there is already a FormatCondition with the same name
                Else
                    LogError.Write(ex, "GridExBindArray:oDSOpportunityID:cfTaskRow")
                End If
            End Try
        Next


        ' The cleared-items rule is appended after all others; in Lite builds this setting has no
        ' effect.
        If PreferencesOLP.GetValue("Show Cleared Tasks") = "TRUE" Then

#If Not CONFIG = "Lite" Then
            ' The clearing-activities setting comes from the host's user preferences and is passed
            ' to the builder of the cleared rule.
            Dim ClearingStageSRuleK As String = HostFramework.Preferences.UserPreferences.GetStringValue("Scheduling/ClearingActivities")
            Me.usrGridExOpps.GridEX_Opps.RootTable.FormatConditions.Add(CType(GridExFunctions.GridExBaseConCleared(usrGridExOpps.GridEX_Opps, ClearingStageSRuleK), Janus.Windows.GridEX.GridEXFormatCondition))
#End If
        End If


    End Sub

   
    ''' <summary>
    ''' TableName is a file path. When the file is missing, two default rules are seeded and
    ''' written; in every case the table is then cleared and reread, so its rows always come from
    ''' the file.
    ''' </summary>
    Public Sub LoadXMLFile_ColorRules(ByVal TableName As String)
        Try
            If Not File.Exists(TableName) Then
                'add two rules
                Dim oTable As DataTable = oDSTasksColorsRules.Tables("Rules")
                Dim oRulesRow As DataRow

                ' First default: enabled, on OPPORTUNITY Total with Value1 10000 and a VALUE
                ' filter.
                oRulesRow = oTable.NewRow
                oRulesRow("AllowMerge") = True
                oRulesRow("Column2") = "OPPORTUNITY Total"
                oRulesRow("ConditionOperator") = 2
                oRulesRow("isEnabled") = True
                oRulesRow("FormatStyle_Appearance") = "Empty"
                oRulesRow("FormatStyle_BackColor") = "-13648"
                oRulesRow("FormatStyle_BackColorGradient") = "0"
                oRulesRow("FormatStyle_BackgroundGradientMode") = 0
                oRulesRow("FormatStyle_Blend") = -1
                oRulesRow("FormatStyle_BlendGradient") = -1
                oRulesRow("FormatStyle_Font") = "Arial"
                oRulesRow("FormatStyle_FontSize") = 8
                oRulesRow("FormatStyle_FontBold") = False
                oRulesRow("FormatStyle_FontItalic") = False
                oRulesRow("FormatStyle_FontStrikeout") = False
                oRulesRow("FormatStyle_FontUnderline") = False
                oRulesRow("FormatStyle_ForeColor") = "-16777216"
                oRulesRow("Key") = "Total > $10,000"
                oRulesRow("TargetColumn") = "OPPORTUNITY Total"
                oRulesRow("Value1") = "10000"
                oRulesRow("FilterType") = "VALUE"
                oRulesRow("FilterDateFrom") = 0
                oRulesRow("FilterDateTo") = 0
                oRulesRow("FilterNumeric") = 0
                oRulesRow("FilterString") = ""
                oTable.Rows.Add(oRulesRow)

                ' Second default: a DATE rule on OPPORTUNITY EstimatedCloseDate, seeded disabled.
                oRulesRow = oTable.NewRow
                oRulesRow("AllowMerge") = True
                oRulesRow("Column2") = "OPPORTUNITY EstimatedCloseDate"
                oRulesRow("ConditionOperator") = 3
                oRulesRow("isEnabled") = False
                oRulesRow("FormatStyle_Appearance") = "Empty"
                oRulesRow("FormatStyle_BackColor") = "-32640"
                oRulesRow("FormatStyle_BackColorGradient") = "0"
                oRulesRow("FormatStyle_BackgroundGradientMode") = 0
                oRulesRow("FormatStyle_Blend") = -1
                oRulesRow("FormatStyle_BlendGradient") = -1
                oRulesRow("FormatStyle_Font") = "Arial"
                oRulesRow("FormatStyle_FontSize") = 8
                oRulesRow("FormatStyle_FontBold") = False
                oRulesRow("FormatStyle_FontItalic") = False
                oRulesRow("FormatStyle_FontStrikeout") = False
                oRulesRow("FormatStyle_FontUnderline") = False
                oRulesRow("FormatStyle_ForeColor") = "-16777216"
                oRulesRow("Key") = "Est Close Date in Past"
                oRulesRow("Value1") = "4/27/2007"
                oRulesRow("FilterType") = "DATE"
                oRulesRow("FilterDateFrom") = 0
                oRulesRow("FilterDateTo") = 0
                oRulesRow("FilterNumeric") = 0
                oRulesRow("FilterString") = ""
                oTable.Rows.Add(oRulesRow)

                ' The seeded rows are added to whatever the table already held, and all of them
                ' are written.
                If Not oDSTasksColorsRules.Tables("Rules").Rows.Count = 0 Then
                    oDSTasksColorsRules.WriteXml(TableName, XmlWriteMode.WriteSchema)
                End If


            End If

            ' ReadXml appends to existing rows, so clearing first keeps the seeded or previously
            ' loaded rows from being doubled.
            oDSTasksColorsRules.Tables("Rules").Rows.Clear()
            oDSTasksColorsRules.ReadXml(TableName)
        Catch ex As Exception
            LogError.Write(ex, "LoadXMLFile_ColorRules : " & TableName)
        End Try
    End Sub

    Public Sub LoadXMLFile_OpportunityID(ByVal TableName As String)
        Try
            ' Outside Lite builds, without a host application the fixed rules are not loaded, and
            ' the table keeps whatever rows it already held.
#If Not CONFIG = "Lite" Then
            If HostApplication Is Nothing Then
                Exit Sub
            End If
#End If
            ' An empty path leaves the fixed rules table as it was.
            If TableName = "" Then
                Exit Sub
            End If
            ' A missing file is first created from the current dataset, so the read below always
            ' finds a file.
            If Not File.Exists(TableName) Then
                oDSOpportunityID.WriteXml(TableName, XmlWriteMode.WriteSchema)
            End If

            ' Cleared before reading because ReadXml appends rows.
            oDSOpportunityID.Tables("Rules").Rows.Clear()
            oDSOpportunityID.ReadXml(TableName)
        Catch ex As Exception
            LogError.Write(ex, "LoadXMLFile_OpportunityID : " & TableName)
        End Try
    End Sub
#Region "GetDataMembersColorRule"
    ''' <summary>
    ''' Joins Column2 of each rule passing the test, each followed by a comma; rules on "A" and "B"
    ''' give "A,B,". No match, or any error, gives an empty string.
    ''' </summary>
    Friend Function GetDataMembersColorRule() As String
        GetDataMembersColorRule = String.Empty
        Try
            Dim DataMemeberStr As String = String.Empty
            Dim ColorRules As DataRow
            For Each ColorRules In oDSTasksColorsRules.Tables("Rules").Rows
                If ColorRules("isEnabled") = "TRUE" And ColorRules("Column2") <> String.Empty Then
                    DataMemeberStr = DataMemeberStr + ColorRules("Column2") + ","
                End If
            Next
            GetDataMembersColorRule = DataMemeberStr
        Catch ex As Exception
            LogError.Write(ex, "GetDataMembersColorRule")
            GetDataMembersColorRule = String.Empty
        End Try
    End Function
#End Region
#Region "Preferences Process Checking : UsrsettingsProcess"
    Public Sub usrSettingsProcess_Refresh(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles usrProcessTreeView.Refresh
        ' The tree's Refresh event rebuilds the opportunity list.
        RefreshOpportunityListPlus()
    End Sub


    Private Sub usrSettingsProcess_CheckChanged(ByVal sender As Object, ByVal e As TreeViewEventArgs) Handles usrProcessTreeView.CheckChanged
        Dim oXNode As TreeNode
        oXNode = e.Node
        Dim oRow As DataRow
        ' Nodes without a Tag carry no process or stage ID and are not saved.
        If oXNode.Tag Is Nothing Then
            Exit Sub
        End If
        ' The first row whose Key equals the node's ID gets the code for the node's new state.
        For Each oRow In oDSOpportunityProcess.Tables(0).Rows
            If oRow("Key").ToString = oXNode.Tag.ToString Then
                Select Case Me.usrProcessTreeView.GetTreeNodeState(oXNode)
                    Case Classes.CheckBoxState.Checked
                        oRow("Value1") = "2"
                    Case Classes.CheckBoxState.Indeterminate
                        oRow("Value1") = "3"
                    Case Classes.CheckBoxState.UnChecked
                        oRow("Value1") = "0"
                    Case Classes.CheckBoxState.UnDefined
                        oRow("Value1") = "1"
                End Select
                Exit For
            End If
        Next
        ' The whole table is accepted and written on every change, even when no row matched.
        oDSOpportunityProcess.Tables(0).AcceptChanges()
        oDSOpportunityProcess.WriteXml(PreferencesOLP.xmlFileNameOpportunityProcess, XmlWriteMode.WriteSchema)
    End Sub
#End Region
#Region "BindProcessTreeView"
    ''' <summary>
    ''' Relies on LoadXMLFile_Process having given every process and stage a row. Process nodes take
    ''' their tri-state from Value1, while a stage node is checked only when Value1 is 2, so a stage
    ''' saved as 3 shows unchecked.
    ''' </summary>
    Public Sub BindProcess(ByVal ProcessFilename As String)
        Try
            LoadXMLFile_Process(PreferencesOLP.xmlFileNameOpportunityProcess)
            Dim oXNode As TreeNode
            ' Cleared so rebinding does not duplicate nodes.
            usrProcessTreeView.Nodes.Clear()
            Dim xParentNode As TreeNode
            xParentNode = Nothing
            oXNode = Nothing
            Dim oRow As DataRow
            For Each oProcess As Act.Framework.Opportunities.Process In HostFramework.StageManager.Processes
                'Ajout Création de chaque noeud process

                For Each oRow In oDSOpportunityProcess.Tables(0).Rows
                    If oRow("Key").ToString = oProcess.ID.ToString Then
                        ' xParentNode carries into the stage loop, so a process without a matching
                        ' row would put its stages under the previous process's node.
                        xParentNode = usrProcessTreeView.AddTreeNode(Me.usrProcessTreeView.Nodes, oProcess.Name.ToString, 0, oRow("Value1"))
                        xParentNode.Tag = oProcess.ID
                        Exit For
                    End If
                Next
                'Boucle dans les stagelist
                For Each oStage As Act.Framework.Opportunities.Stage In oProcess.Stages
                    oXNode = xParentNode.Nodes.Add(oStage.Name.ToString)
                    oXNode.Tag = oStage.ID
                    For Each oRow In oDSOpportunityProcess.Tables(0).Rows
                        If oRow("Key").ToString = oStage.ID.ToString Then
                            oXNode.Checked = (IIf(CInt(oRow("Value1")) = 2, True, False))
                            Exit For
                        End If
                    Next
                Next
            Next
        Catch ex As Exception
            LogError.Write(ex, "BindProcess : " & ProcessFilename)
        End Try
    End Sub
#End Region
#Region "LoadXMLFile_Process"
    ''' <summary>
    ''' Matches the process file with the host's processes and stages. Names are refreshed, a
    ''' missing process or stage is added with Value1 2 (checked), and rows whose key matches
    ''' nothing are pruned. The file is then written and reread.
    ''' </summary>
    Public Sub LoadXMLFile_Process(ByVal TableName As String)
        Dim bFound As Boolean
        Dim bprocessFound As Boolean
        Dim bStageFound As Boolean
        Try
            ' Starting from an empty table means rows from an earlier call never survive; with no
            ' file, every row is built from the host.
            oDSOpportunityProcess.Tables("Rules").Rows.Clear()
            If File.Exists(TableName) Then
                oDSOpportunityProcess.ReadXml(TableName)
            End If
            Dim oRow As DataRow
            bFound = False
            bprocessFound = False
            bStageFound = False
            For Each oProcess As Act.Framework.Opportunities.Process In HostFramework.StageManager.Processes
                bFound = False
                For Each oRow In oDSOpportunityProcess.Tables(0).Rows
                    If oRow("Key").ToString = oProcess.ID.ToString Then
                        ' Names are refreshed on each load, so renames in the host reach the
                        ' preferences.
                        oRow("Column2") = oProcess.Name.ToString.Trim
                        oRow.AcceptChanges()
                        bFound = True
                        Exit For
                    End If

                Next

                oDSOpportunityProcess.Tables(0).AcceptChanges()
                'Add a  Process in Preferences if not found
                If Not bFound Then
                    Dim oRule As DataRow
                    oRule = oDSOpportunityProcess.Tables("Rules").NewRow()
                    oRule("Column2") = oProcess.Name.ToString.Trim
                    oRule("Value1") = 2
                    oRule("Key") = oProcess.ID
                    oDSOpportunityProcess.Tables("Rules").Rows.Add(oRule)
                End If
                For Each oStage As Act.Framework.Opportunities.Stage In oProcess.Stages

                    bStageFound = False
                    For Each oRow In oDSOpportunityProcess.Tables(0).Rows
                        If oRow("Key").ToString = oStage.ID.ToString Then
                            ' A stage's Column2 joins the trimmed process name and the stage name:
                            ' process "Sales " with stage "Lead" gives "Sales - Lead".
                            oRow("Column2") = oProcess.Name.ToString.Trim + " - " + oStage.Name.ToString
                            oRow.AcceptChanges()
                            bStageFound = True
                            Exit For
                        End If
                    Next
                    oDSOpportunityProcess.Tables(0).AcceptChanges()
                    If Not bStageFound Then
                        Dim oRule As DataRow
                        oRule = oDSOpportunityProcess.Tables("Rules").NewRow()
                        oRule("Column2") = oProcess.Name.ToString.Trim + " - " + oStage.Name.ToString
                        oRule("Value1") = 2
                        oRule("Key") = oStage.ID
                        oDSOpportunityProcess.Tables("Rules").Rows.Add(oRule)
                    End If
                Next

            Next
            'supprimer les rows dans le dataset qui représentent des stages qui ont 
            'été supprimés depuis la dernière sauvegarde de préférence ou des process 
            'et les supprimer du fichier de pref.

            Dim aryRowToDel As New ArrayList 'rows that must be deleted
            ' rowFound stays True only when the key matches no process ID and no stage ID of any
            ' process; those rows are collected and removed afterwards, since removing rows while
            ' enumerating them would break the loop.
            For Each oRow In oDSOpportunityProcess.Tables(0).Rows
                Dim rowFound As Boolean = True
                For Each oProcess As Act.Framework.Opportunities.Process In HostFramework.StageManager.Processes
                    If oRow("Key").ToString = oProcess.ID.ToString Then
                        rowFound = False
                        Exit For
                    Else
                        For Each oStage As Act.Framework.Opportunities.Stage In oProcess.Stages
                            If oRow("Key").ToString = oStage.ID.ToString Then
                                rowFound = False
                                Exit For
                            End If
                        Next
                    End If
                Next
                If rowFound Then
                    aryRowToDel.Add(oRow)
                End If
            Next

            'delete rows from the dataset
            For i As Integer = 0 To aryRowToDel.Count - 1
                oDSOpportunityProcess.Tables(0).Rows.Remove(CType(aryRowToDel.Item(i), DataRow))
            Next

            'update the file

            oDSOpportunityProcess.Tables(0).AcceptChanges()

            ' Only a non-empty table is written before the reread.
            If Not oDSOpportunityProcess.Tables("Rules").Rows.Count = 0 Then
                oDSOpportunityProcess.WriteXml(TableName, XmlWriteMode.WriteSchema)
            End If
            ' Cleared before the reread because ReadXml appends rows.
            oDSOpportunityProcess.Tables("Rules").Rows.Clear()
            oDSOpportunityProcess.ReadXml(TableName)

        Catch ex As Exception
            LogError.Write(ex, "LoadXMLFile_Process")
        End Try
    End Sub
#End Region

End Class
