' Manages the filter panels of a task list control: a color-rule grid, a priority grid and two
' activity-type grids. Each grid is bound to an ArrayList of format-condition objects built from
' the rows of a "Rules" table, and each table is saved as an XML file whose path comes from
' PreferencesTLP. Ticking a row's selector sets isEnabled on the matching table row, writes the
' DataSet back to its file, and for priorities and types rebinds the grid. It then either
' refreshes the task list or, when Ctrl or Shift alone is held, only sets
' NeedToRefreshAfterSelectingMultiples. Each bind of priorities and types first reconciles its XML
' file with the host framework's current list, matching rows by name. Right-clicking the body of
' the priority or type grid tags a shared context menu with the grid's name before showing it.
Imports Gallanex.Common.GridEx.GridExFunctions
Imports DevComponents.DotNetBar2.TabControlPanel
Imports DevExpress.Utils.Svg.CommonSvgImages
Imports DevExpress.XtraBars
Imports Gallanex.Common.Classes.ColumnHeadings
Imports Gallanex.Common.GridEx.Colors
Imports Gallanex.Common.GridEx.Columns
Imports Gallanex.Common.Classes
Imports Gallanex.Common.GridEx.Events
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.GridEx.Queries
Imports Gallanex.Common.GridEx.Types
Imports Gallanex.Common.Processes.Custom
Imports Gallanex.Common.Utilities

Imports Act.Framework
Imports Act.Shared.Collections
Imports Act.Framework.Workflows.WorkflowInstance
Imports Act.Framework.Activities
Imports Act.Framework.Utilities
Imports System.Threading.Tasks
Imports System.Threading

Partial Public Class UsrViewTaskList
    Inherits System.Windows.Forms.UserControl

#Region "Private Members"

#Region "Colors /Rules  Grid Colors "
#Region "Color Filter Rules  "

    ''' <summary>
    ''' Runs only for the selector column. The bound object's Key is compared with the "Key" column
    ''' of the color rules, while the priority and type handlers compare with "Column2". Every
    ''' matching row takes the new check state. The whole DataSet is then written with its schema,
    ''' so column types come back intact on the next read.
    ''' </summary>
    Private Sub GridEX_FilesColorRules_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEXColorRules.CellValueChanged
        Try
            If e.Column.ActAsSelector Then
                Dim isChecked As Boolean = False
                isChecked = GridEXColorRules.GetRow.IsChecked
                Dim MasterKey As String = GridEXColorRules.GetRow.DataRow.Key

                For Each drcurrent As DataRow In oDSTasksColorsRules.Tables("Rules").Rows
                    If drcurrent("Key") = MasterKey Then
                        drcurrent("isEnabled") = isChecked
                    End If
                Next

                oDSTasksColorsRules.WriteXml(PreferencesTLP.xmlFileNameColorRules, System.Data.XmlWriteMode.WriteSchema)
                ' Each test checks the exact modifier set. Ctrl alone or Shift alone defers the
                ' refresh so several rows can be ticked in a row. Ctrl+Shift together makes
                ' ModifierKeys equal Control Or Shift, which differs from both values, so the list
                ' refreshes at once.
                If System.Windows.Forms.Control.ModifierKeys <> Keys.Control And System.Windows.Forms.Control.ModifierKeys <> Keys.Shift Then
                    Me.RefreshTaskListPlus()
                Else
                    NeedToRefreshAfterSelectingMultiples = True
                End If
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "GridEX_FilesColorRules_CellValueChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Builds each record row's style from the rule's own FormatStyle, so every entry in the rule
    ''' list shows the colors it applies. Group and other non-record rows are left as they are.
    ''' </summary>
    Private Sub GridEX_FilesColorRules_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEXColorRules.FormattingRow
        Try

            If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
                Dim drcurrent As Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition
                drcurrent = e.Row.DataRow
                e.Row.RowStyle = New Janus.Windows.GridEX.GridEXFormatStyle(drcurrent.FormatStyle)
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "GridEXFilesColorRules_FormattingRow")
        End Try
    End Sub

    ''' <summary>
    ''' Sets each record row's checkbox from the rule's Enabled flag, which keeps the selector
    ''' column in step with the saved isEnabled values whenever rows load.
    ''' </summary>
    Private Sub GridEX_FilesColorRules_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEXColorRules.LoadingRow
        Try
            If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
                Dim myGridEXFormatCondition As Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition
                myGridEXFormatCondition = e.Row.DataRow
                e.Row.IsChecked = myGridEXFormatCondition.Enabled
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "GridEXFilesColorRules_LoadingRow")
        End Try
    End Sub
    ''' <summary>
    ''' Reads the rules from the path in PreferencesTLP. ColorFilename is used only in the error log
    ''' text. The activities grid's format conditions are rebuilt from scratch on every call.
    ''' </summary>
    Private Sub BindColorsGridEx(ByVal ColorFilename As String, ByVal lUpdateSchedule As Boolean)
        Try
            oDSTasksColorsRules = Gallanex.Common.Classes.Activities.LoadColorRulesFromXML(PreferencesTLP.xmlFileNameColorRules, "I-Tasks/Activities")
            Dim aryX As New ArrayList

            For Each drcurrent As DataRow In oDSTasksColorsRules.Tables("Rules").Rows
                ' Every rule row becomes one condition tied to the activities grid, whether or not
                ' it is enabled, so the rule grid lists them all.
                aryX.Add(GridExBaseCon(usrGridEXActivities.GridExActivities, drcurrent, 0))
            Next
            ' Sorting with the invariant culture and StringSort gives the same order on every
            ' machine regardless of the user's locale.
            Dim myComparer As System.Globalization.CompareInfo = System.Globalization.CultureInfo.InvariantCulture.CompareInfo
            Dim ck As New Gallanex.Common.GridEx.Sorting.ColumnKeySort(myComparer, System.Globalization.CompareOptions.StringSort)

            aryX.Sort(ck)
            GridEXColorRules.SetDataBinding(aryX, "")
            ' Clearing first stops repeated binds from piling up duplicate conditions. Only
            ' enabled rules are then added, so unticking a rule removes its coloring after the
            ' next bind.
            usrGridEXActivities.GridExActivities.RootTable.FormatConditions.Clear()
            For Each fc As Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition In aryX
                Try
                    If fc.Enabled = True Then
                        usrGridEXActivities.GridExActivities.RootTable.FormatConditions.Add(fc)
                    End If
                Catch ex As Exception
                    ' An exception with exactly this message is dropped silently and any other is
                    ' logged. In both cases the loop moves on to the next condition, so one bad
                    ' rule does not stop the rest.
                    If ex.Message = "Value does not fall within the expected range." Then
                        'Handle
                    Else
                        Gallanex.Common.Utilities.LogError.Write(ex, "GridExBindArray:oDSFilesColors")
                    End If
                End Try

            Next

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "BindColors : " & ColorFilename)
        End Try
        ' These steps sit after the Try block. They run even when loading the rules failed, and
        ' any exception they raise goes to the caller instead of the log.
        Dim myColumnCondition As Janus.Windows.GridEX.GridEXColumn
        myColumnCondition = usrGridEXActivities.GridExActivities.RootTable.Columns("ACTIVITY IsCleared")
        ' The condition for cleared activities is built from the text of the user preference
        ' "Scheduling/ClearingActivities" and is added last, after the color rules.
        Dim GridEXColorRule As String = HostFramework.Preferences.UserPreferences.GetStringValue("Scheduling/ClearingActivities")
        usrGridEXActivities.GridExActivities.RootTable.FormatConditions.Add(GridExBaseConCleared(usrGridEXActivities.GridExActivities, GridEXColorRule, myColumnCondition))
    End Sub
    ''' <summary>
    ''' Joins Column2 of each row whose isEnabled equals "TRUE" and whose Column2 is not empty,
    ''' putting a comma after each one. For example, rules A (enabled), B (disabled) and C (enabled)
    ''' give "A,C,". The result is an empty string when no row qualifies.
    ''' </summary>
    Public Function GetDataMembersColorRule() As String
        Dim ciParams As String = String.Empty
        Dim drT As DataRow
        For Each drT In oDSTasksColorsRules.Tables("Rules").Rows
            If drT("isEnabled") = "TRUE" And drT("Column2") <> String.Empty Then
                ciParams = ciParams + drT("Column2") + ","
            End If
        Next
        Return ciParams
    End Function
#End Region
#End Region
#Region "Grid Types  "

    ''' <summary>
    ''' Handles MouseDown despite its name. Right-clicks on the column header or the group-by box
    ''' are ignored, and every other area opens the menu.
    ''' </summary>
    Private Sub GridEXPriorities_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEXPriorities.MouseDown
        If e.Button = System.Windows.Forms.MouseButtons.Right Then

            Select Case GridEXPriorities.HitTest(e.X, e.Y)
                Case Janus.Windows.GridEX.GridArea.ColumnHeader
                    Exit Sub
                Case Janus.Windows.GridEX.GridArea.GroupByBox
                    Exit Sub
                Case Else


            End Select

            mnuSelectAll.Enabled = Janus.Windows.UI.InheritableBoolean.True
            mnuSelectNone.Enabled = Janus.Windows.UI.InheritableBoolean.True
            mnuSelectorRefresh.Enabled = Janus.Windows.UI.InheritableBoolean.True
            ' The same three menu items serve several grids, so the Tag records which grid opened
            ' the menu.
            mnuSelectAll.Tag = "GridEXPriorities"
            mnuSelectNone.Tag = "GridEXPriorities"
            mnuSelectorRefresh.Tag = "GridEXPriorities"
            ContextMenuDates.Show(Me)

        End If

    End Sub

    Private Sub GridEXPriorities_dblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEXPriorities.DoubleClick
    End Sub
    ''' <summary>
    ''' Here the bound object's Key is compared with Column2, the priority name. After writing the
    ''' file, BindPriorities reloads and reconciles it, so the grid is rebuilt from disk and not
    ''' from the edited objects.
    ''' </summary>
    Private Sub GridEXPriorities_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEXPriorities.CellValueChanged
        Try
            If e.Column.ActAsSelector Then
                Dim isChecked As Boolean = False

                isChecked = GridEXPriorities.GetRow.IsChecked
                Dim MasterKey As String = GridEXPriorities.GetRow.DataRow.Key
                For Each drcurrent As DataRow In oDSTasksPriorities.Tables("Rules").Rows
                    If drcurrent("Column2") = MasterKey Then
                        drcurrent("isEnabled") = isChecked
                    End If
                Next
                oDSTasksPriorities.WriteXml(PreferencesTLP.xmlFileNameTaskPriorities, System.Data.XmlWriteMode.WriteSchema)
                BindPriorities(PreferencesTLP.xmlFileNameTaskPriorities)
                If System.Windows.Forms.Control.ModifierKeys <> Keys.Control And System.Windows.Forms.Control.ModifierKeys <> Keys.Shift Then
                    Me.RefreshTaskListPlus()
                Else
                    NeedToRefreshAfterSelectingMultiples = True
                End If
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "GridEXPriorities_CellValueChanged  ")
        End Try
    End Sub

    Private Sub GridEXPriorities_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEXPriorities.FormattingRow
    End Sub
    ''' <summary>
    ''' Any bound object that is not a myGridEXFormatCondition makes the cast throw, and the Catch
    ''' logs it; the row is then left with its default check state.
    ''' </summary>
    Private Sub GridEXPriorities_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEXPriorities.LoadingRow
        Try

            If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
                Dim GridExFC As Janus.Windows.GridEX.GridEXFormatCondition
                GridExFC = CType(e.Row.DataRow, Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition)
                e.Row.IsChecked = GridExFC.Enabled
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "GridEXPriorities_LoadingRow")
        End Try

    End Sub

    ''' <summary>
    ''' Reconciles the priority file, rebuilds AryTaskPriorities from its rows and binds the grid to
    ''' it. The path always comes from PreferencesTLP, and the argument appears only in the log
    ''' text.
    ''' </summary>
    Friend Sub BindPriorities(ByVal PrioritiesFilename As String)
        Dim drcurrent As DataRow
        Try
            LoadXMLFile_TaskPriorities(PreferencesTLP.xmlFileNameTaskPriorities)
            Me.AryTaskPriorities = New ArrayList

            For Each drcurrent In oDSTasksPriorities.Tables("Rules").Rows
                AryTaskPriorities.Add(GridExBase(GridEXPriorities, drcurrent, 0, "Column2", Nothing))
            Next
            ' Ordering by SortID makes the grid follow the order stored in the file. New rows get
            ' that value from the host's SortId.
            Gallanex.Common.Utilities.Arrays.SortObjectCol(AryTaskPriorities, 0, Me.AryTaskPriorities.Count - 1, "SortID")
            GridEXPriorities.SetDataBinding(Me.AryTaskPriorities, "")
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "BindPriorities : " & PrioritiesFilename)
        End Try

    End Sub
    ''' <summary>
    ''' TableName holds a file path. Existing rows keep their isEnabled and SortID, and only Key is
    ''' refreshed to the host's current Id. For example, a file with High, Low and Old checked
    ''' against host priorities High, Low and Urgent keeps High and Low with fresh keys. Urgent is
    ''' added with IsActive as isEnabled, and Old is removed.
    ''' </summary>
    Private Sub LoadXMLFile_TaskPriorities(ByVal TableName As String)
        Try
            oDSTasksPriorities.Tables("Rules").Rows.Clear()
            If System.IO.File.Exists(TableName) Then
                oDSTasksPriorities.ReadXml(TableName)
            End If
            Dim lFound As Boolean = False
            Dim myActivityPriorities As Act.Framework.Activities.ActivityPriority() = HostFramework.Activities.GetActivityPriorities(False)
            For Each mySchedulinActivityPriority As Act.Framework.Activities.ActivityPriority In myActivityPriorities
                lFound = False
                For Each drcurrent As DataRow In oDSTasksPriorities.Tables(0).Rows
                    ' Matching is by name only. A priority renamed in the host is therefore
                    ' treated as a new row, and the row under its old name is dropped in the
                    ' second pass.
                    If drcurrent("Column2") = mySchedulinActivityPriority.Name Then
                        drcurrent.Item("Key") = mySchedulinActivityPriority.Id
                        drcurrent.AcceptChanges()
                        lFound = True
                        Exit For
                    End If
                Next
                If lFound = False Then
                    Dim _newrow As DataRow = oDSTasksPriorities.Tables("Rules").NewRow
                    _newrow.Item("Column2") = mySchedulinActivityPriority.Name
                    _newrow.Item("isEnabled") = mySchedulinActivityPriority.IsActive
                    _newrow.Item("Key") = mySchedulinActivityPriority.Id
                    _newrow.Item("SortID") = mySchedulinActivityPriority.SortId
                    oDSTasksPriorities.Tables("Rules").Rows.Add(_newrow)
                End If

            Next

            ' Rows to delete are collected first and removed afterwards. Removing them inside the
            ' indexed loop would shift later rows down and skip the one after each removal.
            Dim drRemove As List(Of DataRow) = New List(Of DataRow)

            For i = 0 To oDSTasksPriorities.Tables(0).Rows.Count - 1
                lFound = False

                Dim drTaskDefinition As DataRow = oDSTasksPriorities.Tables(0).Rows(i)

                For Each mySchedulinActivityPriority As Act.Framework.Activities.ActivityPriority In myActivityPriorities
                    If drTaskDefinition("Column2") = mySchedulinActivityPriority.Name Then
                        lFound = True
                        Exit For
                    End If

                Next
                If lFound = False Then
                    drRemove.Add(oDSTasksPriorities.Tables(0).Rows(i))
                End If
            Next
            For i = 0 To drRemove.Count - 1
                oDSTasksPriorities.Tables(0).Rows.Remove(drRemove(i))

            Next
            oDSTasksPriorities.Tables(0).AcceptChanges()
            ' An empty table is never written, so a file that already exists is left untouched.
            ' The re-read below runs either way; with no file on disk it throws and the Catch logs
            ' it.
            If oDSTasksPriorities.Tables("Rules").Rows.Count <> 0 Then
                oDSTasksPriorities.WriteXml(TableName, XmlWriteMode.WriteSchema)
            End If
            oDSTasksPriorities.Tables("Rules").Rows.Clear()

            oDSTasksPriorities.ReadXml(TableName)

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "LoadXMLFile_TaskPriorities : " & TableName)
        End Try
    End Sub
#End Region

#Region "Types  "

#Region "Private Events"
    Private Sub GridEXEvents_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Button = System.Windows.Forms.MouseButtons.Right Then

        End If

    End Sub

    Private Sub GridEXEvents_dblClick(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub
    Private Sub GridEXEvents_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs)
        Try

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "GridEXTypes_CellValueChanged : ")
        End Try
    End Sub

    Private Sub GridEXEvents_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs)
        Return
    End Sub
    ''' <summary>
    ''' Same pattern as the other LoadingRow handlers. No Handles clause is attached here, so it
    ''' runs only if wired up elsewhere.
    ''' </summary>
    Private Sub GridEXEvents_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs)
        Try

            If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
                Dim GridExFC As Janus.Windows.GridEX.GridEXFormatCondition
                GridExFC = CType(e.Row.DataRow, Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition)
                e.Row.IsChecked = GridExFC.Enabled
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "GridEXEvents_LoadingRow : ")
        End Try

    End Sub
#End Region
    Private Sub BindEvents(ByVal TypesFilename As String)
        Try

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "BindEvents : " & TypesFilename)
        End Try
    End Sub
    Private Sub LoadXMLFile_TaskEvents(ByVal TableName As String)
        Try

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "LoadXMLFile_TaskEvents")
        End Try
    End Sub
#End Region
#Region "Task Types"



    ''' <summary>
    ''' Handles MouseDown and mirrors the priority grid's menu logic, but tags the menu items
    ''' "GridEX_Tasks".
    ''' </summary>
    Private Sub GridEXTypes_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEXTypes.MouseDown
        If e.Button = System.Windows.Forms.MouseButtons.Right Then

            Select Case GridEXTypes.HitTest(e.X, e.Y)
                Case Janus.Windows.GridEX.GridArea.ColumnHeader
                    Exit Sub
                Case Janus.Windows.GridEX.GridArea.GroupByBox
                    Exit Sub
                Case Else


            End Select

            mnuSelectAll.Enabled = Janus.Windows.UI.InheritableBoolean.True
            mnuSelectNone.Enabled = Janus.Windows.UI.InheritableBoolean.True
            mnuSelectorRefresh.Enabled = Janus.Windows.UI.InheritableBoolean.True
            mnuSelectAll.Tag = "GridEX_Tasks"
            mnuSelectNone.Tag = "GridEX_Tasks"
            mnuSelectorRefresh.Tag = "GridEX_Tasks"
            ContextMenuDates.Show(Me)

        End If

    End Sub

    ''' <summary>
    ''' Both GridEXTypes and GridEXTypesDetails edit the same oDSTasksTypes table and file. After
    ''' the write, BindTypes rebinds both grids to one new list, so a tick in either grid appears in
    ''' the other.
    ''' </summary>
    Private Sub GridEXTypes_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEXTypes.CellValueChanged
        Try
            If e.Column.ActAsSelector Then
                Dim isChecked As Boolean = False

                isChecked = GridEXTypes.GetRow.IsChecked
                Dim MasterKey As String = GridEXTypes.GetRow.DataRow.Key
                For Each drcurrent As DataRow In oDSTasksTypes.Tables("Rules").Rows
                    If drcurrent("Column2") = MasterKey Then
                        drcurrent("isEnabled") = isChecked
                    End If
                Next
                oDSTasksTypes.WriteXml(PreferencesTLP.xmlFileNameTaskTypes, System.Data.XmlWriteMode.WriteSchema)
                BindTypes(PreferencesTLP.xmlFileNameTaskTypes)
                If System.Windows.Forms.Control.ModifierKeys <> Keys.Control And System.Windows.Forms.Control.ModifierKeys <> Keys.Shift Then
                    Me.RefreshTaskListPlus()
                Else
                    NeedToRefreshAfterSelectingMultiples = True
                End If
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "GridEXTypes_CellValueChanged : ")
        End Try
    End Sub
    Private Sub GridEXTypesDetails_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEXTypesDetails.CellValueChanged
        Try
            If e.Column.ActAsSelector Then
                Dim isChecked As Boolean = False

                isChecked = GridEXTypesDetails.GetRow.IsChecked
                Dim MasterKey As String = GridEXTypesDetails.GetRow.DataRow.Key
                For Each drcurrent As DataRow In oDSTasksTypes.Tables("Rules").Rows
                    If drcurrent("Column2") = MasterKey Then
                        drcurrent("isEnabled") = isChecked
                    End If
                Next
                oDSTasksTypes.WriteXml(PreferencesTLP.xmlFileNameTaskTypes, System.Data.XmlWriteMode.WriteSchema)
                BindTypes(PreferencesTLP.xmlFileNameTaskTypes)
                If System.Windows.Forms.Control.ModifierKeys <> Keys.Control And System.Windows.Forms.Control.ModifierKeys <> Keys.Shift Then
                    Me.RefreshTaskListPlus()
                Else
                    NeedToRefreshAfterSelectingMultiples = True
                End If
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "GridEXTypes_CellValueChanged : ")
        End Try
    End Sub


    ''' <summary>
    ''' One handler serves both type grids, because both are bound to the same objects and read the
    ''' same Enabled flag.
    ''' </summary>
    Private Sub GridEXTypes_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEXTypesDetails.LoadingRow, GridEXTypes.LoadingRow
        Try

            If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
                Dim GridExFC As Janus.Windows.GridEX.GridEXFormatCondition
                GridExFC = CType(e.Row.DataRow, Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition)
                e.Row.IsChecked = GridExFC.Enabled
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "GridEXTypes_LoadingRow : ")
        End Try

    End Sub
    ''' <summary>
    ''' Both type grids share one ArrayList instance. Unlike priorities, the type rows are not
    ''' guaranteed a SortID from the reconcile step; new rows are added without one.
    ''' </summary>
    Friend Sub BindTypes(ByVal TypesFilename As String)
        Dim drcurrent As DataRow
        Try
            LoadXMLFile_TaskTypes(PreferencesTLP.xmlFileNameTaskTypes)
            Me.AryTaskTypes = New ArrayList

            For Each drcurrent In oDSTasksTypes.Tables("Rules").Rows
                AryTaskTypes.Add(GridExBase(GridEXTypes, drcurrent, 0, "Column2", Nothing))
            Next
            Gallanex.Common.Utilities.Arrays.SortObjectCol(AryTaskTypes, 0, Me.AryTaskTypes.Count - 1, "SortID")
            GridEXTypes.SetDataBinding(Me.AryTaskTypes, "")
            GridEXTypesDetails.SetDataBinding(Me.AryTaskTypes, "")
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "BindTypes : " & TypesFilename)
        End Try

    End Sub
    ''' <summary>
    ''' Has no Try block of its own. When called from BindTypes, any exception (for example from
    ''' ReadXml or the host call) is logged by BindTypes' Catch.
    ''' </summary>
    Private Sub LoadXMLFile_TaskTypes(ByVal TableName As String)

        oDSTasksTypes.Tables("Rules").Rows.Clear()
        If System.IO.File.Exists(TableName) Then
            oDSTasksTypes.ReadXml(TableName)
        End If
        Dim lFound As Boolean = False
        ' GetActivityTypes(False) supplies the reference list. Every name in it is looked up in
        ' Column2 of the file's rows.
        Dim myActivityTypes As Act.Framework.Activities.ActivityType() = HostFramework.Activities.GetActivityTypes(False)
        For Each mySchedulinActivityType As Act.Framework.Activities.ActivityType In myActivityTypes
            lFound = False
            For Each drcurrent As DataRow In oDSTasksTypes.Tables(0).Rows
                If drcurrent("Column2") = mySchedulinActivityType.Name Then
                    drcurrent.Item("Key") = mySchedulinActivityType.ActivityTypeId
                    drcurrent.AcceptChanges()
                    lFound = True
                    Exit For
                End If
            Next
            oDSTasksTypes.Tables(0).AcceptChanges()
            ' A type missing from the file is added only if the host marks it active. A row that
            ' already exists is kept even for an inactive type, because the removal pass below
            ' checks only whether the name is present. For example, if the host has Call (active)
            ' and Legacy (inactive) and the file has neither, only Call is added.
            If lFound = False And mySchedulinActivityType.IsActive = True Then
                Dim _newrow As DataRow = oDSTasksTypes.Tables("Rules").NewRow
                _newrow.Item("Column2") = mySchedulinActivityType.Name
                _newrow.Item("isEnabled") = mySchedulinActivityType.IsActive
                _newrow.Item("Key") = mySchedulinActivityType.ActivityTypeId

                oDSTasksTypes.Tables("Rules").Rows.Add(_newrow)
            End If

        Next
        ' Collects first and removes afterwards, as in the priority reconcile, so index-based
        ' looping does not skip rows.
        Dim drRemove As List(Of DataRow) = New List(Of DataRow)

        For i = 0 To oDSTasksTypes.Tables(0).Rows.Count - 1
            lFound = False

            Dim drTaskDefinition As DataRow = oDSTasksTypes.Tables(0).Rows(i)

            For Each mySchedulinActivityType As Act.Framework.Activities.ActivityType In myActivityTypes
                If drTaskDefinition("Column2") = mySchedulinActivityType.Name Then
                    lFound = True
                    Exit For
                End If

            Next
            If lFound = False Then
                drRemove.Add(oDSTasksTypes.Tables(0).Rows(i))
            End If
        Next
        For i = 0 To drRemove.Count - 1
            oDSTasksTypes.Tables(0).Rows.Remove(drRemove(i))

        Next
        oDSTasksTypes.Tables(0).AcceptChanges()
        If oDSTasksTypes.Tables("Rules").Rows.Count <> 0 Then
            oDSTasksTypes.WriteXml(TableName, XmlWriteMode.WriteSchema)
            oDSTasksTypes.Tables("Rules").Rows.Clear()

            ' Re-reading keeps the table equal to the file just written. With no rows nothing is
            ' written or read, so the table stays empty.
            oDSTasksTypes.ReadXml(TableName)
        End If

    End Sub

#End Region

#End Region


    ''' <summary>
    ''' Only when SkipRefresh is set, the date-range grid's row is restored from the
    ''' "CurrentDateRange" preference; an empty value selects row 0. For example, "3" selects row 3.
    ''' IIf evaluates both branches, and a non-numeric stored value makes the Integer conversion
    ''' throw out of this handler.
    ''' </summary>
    Private Sub GridEXDateRange_VisibleChanged(sender As Object, e As EventArgs) Handles GridEXDateRange.VisibleChanged

        If Me.SkipRefresh Then
            Dim lastDateRange As String = Me.PreferencesTLP.GetValue("CurrentDateRange")
            Me.GridEXDateRange.Row = CType(IIf(lastDateRange = String.Empty, 0, (lastDateRange)), Integer)
        End If

    End Sub

    ''' <summary>
    ''' Both branches return at once, so the handler changes nothing and the grid paints itself as
    ''' usual.
    ''' </summary>
    Private Sub GridEXDateRange_Paint(sender As Object, e As PaintEventArgs) Handles GridEXDateRange.Paint
        If CType(CType(sender, Janus.Windows.GridEX.GridEX).Visible, System.Boolean) = True Then
            Return
        Else
            Return
        End If
    End Sub


End Class
