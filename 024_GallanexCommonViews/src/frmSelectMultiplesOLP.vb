' Lets a user choose which opportunity statuses, products, users and process stages are selected
' for an opportunity list, and pick a date range. Each change is saved straight to the XML files
' named in the preferences object. The form shares the opportunity list view's datasets.
' BindGridExArrays has the view reload its XML, rebuilds the process tree through BindProcess and
' points this form's grids at the view's data sources. Checkbox changes in a grid or the tree
' update matching dataset rows and rewrite the file at once. A right click stores the grid's name
' in the Tag of both menu commands, and the Select All and Select None handlers use that Tag to
' pick the dataset, write it and rebind.
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes

Imports Gallanex.Common.GridEx.GridExFunctions
Imports Act.Framework
Imports Act.Framework.Opportunities
Imports Janus.Windows.UI.CommandBars
Imports System.Windows.Forms
Imports Gallanex.Common.Controls

Public Class frmSelectMultiplesOLP
    ''' <summary>
    ''' These references come from the constructor and are never replaced, so every read and write
    ''' goes to the caller's view and preferences objects.
    ''' </summary>
    Dim HostApplication As Act.UI.ActApplication
    Dim HostFramework As ActFramework
    Dim UsrViewOpportunityList As UsrViewOpportunityList
    Dim PreferencesOLP As Preferences_OpportunityList

    ''' <summary>
    ''' Only stores the four references; no grid is given a data source here, so BindGridExArrays
    ''' must run before the lists show the view's data.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal UsrViewOpportunityList As UsrViewOpportunityList, ByVal PreferencesOLP As Preferences_OpportunityList)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        'initialize
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.UsrViewOpportunityList = UsrViewOpportunityList
        Me.PreferencesOLP = PreferencesOLP

    End Sub

    ''' <summary>
    ''' Refreshes every list from disk. The view reloads the status, product and user files, a new
    ''' process tree is built and filled, and each grid here is bound to the same data source object
    ''' as the matching grid on the view.
    ''' </summary>
    Public Sub BindGridExArrays()
        UsrViewOpportunityList.BindStatus(PreferencesOLP.xmlFileNameOpportunityStatus)
        UsrViewOpportunityList.BindProductList(PreferencesOLP.xmlFileNameOpportunityProductList)
        UsrViewOpportunityList.BindAvailUsers(PreferencesOLP.xmlFileNameOpportunityAvailUsers)

        ' Each call replaces the tree view: the previous one is removed and disposed. Because
        ' usrProcessTreeView is declared WithEvents, reassigning it moves the CheckChanged handler
        ' to the new instance.
        If usrProcessTreeView IsNot Nothing Then
            uiPanelProcessContainer.Controls.Remove(usrProcessTreeView)
            usrProcessTreeView.Dispose()
        End If
        ' The tree must exist before BindProcess runs, because BindProcess fills
        ' usrProcessTreeView.Nodes; it draws check states from this form's ImageListCheckStates.
        usrProcessTreeView = New TriStateTreeView(HostApplication, HostFramework, UsrViewOpportunityList, ImageListCheckStates)
        uiPanelProcessContainer.Controls.Add(usrProcessTreeView)
        ' Docking to Fill and bringing it to the front makes the new tree cover the whole process
        ' panel.
        usrProcessTreeView.BorderStyle = BorderStyle.None
        usrProcessTreeView.Dock = DockStyle.Fill
        usrProcessTreeView.Visible = True
        usrProcessTreeView.BringToFront()

        BindProcess(PreferencesOLP.xmlFileNameOpportunityProcess)

        ' An empty data member binds each grid to the source object itself rather than to a child
        ' list.
        GridEX_DateRange.SetDataBinding(UsrViewOpportunityList.GridEXDateRange.DataSource, "")
        GridEX_Status.SetDataBinding(UsrViewOpportunityList.GridEXStatus.DataSource, "")
        GridEX_ProductList.SetDataBinding(UsrViewOpportunityList.GridEXProductList.DataSource, "")

        ''Bind List
        GridEX_AvailUsers.SetDataBinding(UsrViewOpportunityList.GridEXAvailUsers.DataSource, "")

        GridEX_AvailUsers.SetDataBinding(UsrViewOpportunityList.GridEXAvailUsers.DataSource, "")

    End Sub

    ''' <summary>
    ''' ''returns a populated treeview of the progs
    ''' </summary>
    ''' <param name="ProcessFilename"></param>
    ''' <remarks>
    ''' </remarks>
    Public Sub BindProcess(ByVal ProcessFilename As String)
        Try
            ' Loads the process file named in the preferences, not ProcessFilename; the parameter
            ' only labels the error log entry.
            UsrViewOpportunityList.LoadXMLFile_Process(PreferencesOLP.xmlFileNameOpportunityProcess)

            usrProcessTreeView.Nodes.Clear()
            Dim nodProcessmain As System.Windows.Forms.TreeNode = Nothing
            Dim nodProcess As System.Windows.Forms.TreeNode = Nothing
            Dim dr As System.Data.DataRow = Nothing

            'fill the treeview with the containers in the User Settings
            For Each ProcessViewContainer As Act.Framework.Opportunities.Process In HostFramework.StageManager.Processes
                For Each dr In UsrViewOpportunityList.oDSOpportunityProcess.Tables(0).Rows
                    If dr("Key").ToString = ProcessViewContainer.ID.ToString Then
                        nodProcessmain = usrProcessTreeView.AddTreeNode(usrProcessTreeView.Nodes, ProcessViewContainer.Name.ToString, 0, dr("Value1"))
                        nodProcessmain.Tag = ProcessViewContainer.ID
                        Exit For
                    End If
                Next
                ' Stages are attached to nodProcessmain, which only the matching-row loop above
                ' sets, so the process file needs a row for each process.
                For Each ProcessView As Stage In ProcessViewContainer.Stages
                    nodProcess = nodProcessmain.Nodes.Add(ProcessView.Name.ToString)
                    nodProcess.Tag = ProcessView.ID
                    For Each dr In UsrViewOpportunityList.oDSOpportunityProcess.Tables(0).Rows
                        If dr("Key").ToString = ProcessView.ID.ToString Then
                            ' A stage is checked only when its row's Value1 converts to 2; for
                            ' example "2" checks it and "3" leaves it unchecked. A stage with no
                            ' row also stays unchecked, and a non-numeric Value1 makes CInt throw,
                            ' which ends the fill.
                            nodProcess.Checked = IIf(CInt(dr("Value1")) = 2, True, False)
                            Exit For
                        End If
                    Next
                Next
            Next

        Catch ex As Exception
            ' Errors are logged and not rethrown, so a failed load leaves whatever nodes exist at
            ' that point.
            LogError.Write(ex, "BindProcess : " & ProcessFilename)
        End Try
    End Sub

    Private Sub GridEX_DateRange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GridEX_DateRange.Click
        Try

            ' Only the row keyed "Custom..." opens the date dialog; picking any other row does
            ' nothing in this handler.
            If GridEX_DateRange.SelectedItems(0).GetRow().DataRow.key = "Custom..." Then
                ' The dialog starts from the saved range; if either preference is not a parseable
                ' date, Date.Parse throws and the Catch logs it without opening the dialog.
                Using frmDate As New Gallanex.Common.Utilities.frmDateRange(Date.Parse(PreferencesOLP.GetValue("CurrentDateRangeStart")), Date.Parse(PreferencesOLP.GetValue("CurrentDateRangeEnd")))
                    If frmDate.ShowDialog = Windows.Forms.DialogResult.OK Then
                        ' The chosen dates are read through the frmDateRange type and saved as
                        ' short date strings in the current culture's format, which Date.Parse
                        ' reads back on the next click.
                        PreferencesOLP.SetValue("CurrentDateRangeStart", frmDateRange.Calendar1SelectedDate.ToShortDateString)
                        PreferencesOLP.SetValue("CurrentDateRangeEnd", frmDateRange.Calendar2SelectedDate.ToShortDateString)
                    End If
                End Using
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX_DateRange_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Stores sender.row as the current date range through late binding, so the member is resolved
    ''' at run time; a sender without that member throws and the outer Catch logs it. Nothing is
    ''' stored when PreferencesOLP is Nothing.
    ''' </summary>
    Private Sub GridEX_DateRange_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If Not (PreferencesOLP Is Nothing) Then PreferencesOLP.SetValue("CurrentDateRange", sender.row)
            Dim bSkip As Boolean = False
            Try
                If Not GridEX_DateRange.SelectedItems(0).GetRow().DataRow.key = "Custom..." Then
                    bSkip = True
                End If
            Catch ex As Exception

            End Try

        Catch ex As Exception
            LogError.Write(ex, "GridEX_DateRange_SelectionChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Runs on MouseDown of GridEX_Status. A right click writes the grid's name into both menu
    ''' commands' Tag, so the shared Select All and Select None handlers know which dataset to
    ''' change, then opens the popup.
    ''' </summary>
    Private Sub GridEX_Types_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEX_Status.MouseDown
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            mnuSelectALL.Tag = "GridEX_Status"
            mnuSelectNone.Tag = "GridEX_Status"
            Me.ContextMenuPopup.Show(Me)

        End If
    End Sub

    ''' <summary>
    ''' Acts only when the selector (checkbox) column changes. The current row's Key is compared
    ''' with Column2 of every Rules row, and rows with a null Column2 are skipped. All matches are
    ''' set, so checking a row keyed "A" sets isEnabled True on each rule whose Column2 is "A".
    ''' </summary>
    Private Sub GridEX_Status_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX_Status.CellValueChanged

        Try
            If e.Column.ActAsSelector Then
                Dim bValue As Boolean = False
                bValue = GridEX_Status.GetRow().IsChecked
                Dim rowString As String
                rowString = GridEX_Status.GetRow().DataRow.Key
                For Each dr As System.Data.DataRow In UsrViewOpportunityList.oDSOpportunityStatus.Tables("Rules").Rows
                    If Not dr("Column2") Is DBNull.Value Then
                        If dr("Column2") = rowString Then
                            dr("isEnabled") = bValue
                        End If
                    End If
                Next
                ' The whole dataset is rewritten with its schema on each checkbox change, so the
                ' file tracks every click; a failed write is logged and the in-memory change
                ' stays.
                UsrViewOpportunityList.oDSOpportunityStatus.WriteXml(PreferencesOLP.xmlFileNameOpportunityStatus, System.Data.XmlWriteMode.WriteSchema)
            End If

        Catch ex As Exception
            LogError.Write(ex, "GridEX_Types_CellValueChanged : ")
        End Try
    End Sub

    ''' <summary>
    ''' Grid rows are bound to myGridEXFormatCondition objects. Each record row's checkbox starts
    ''' from that object's Enabled, and rows of other types are left alone; a different bound type
    ''' fails the cast and is logged.
    ''' </summary>
    Private Sub GridEX_Status_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX_Status.LoadingRow
        Try
            If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
                e.Row.IsChecked = CType(e.Row.DataRow, myGridEXFormatCondition).Enabled
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX_Types_LoadingRow : ")
        End Try
    End Sub

    ''' <summary>
    ''' Same as the status grid's right-click handler, but it tags the menu with GridEX_ProductList.
    ''' </summary>
    Private Sub GridEX_ProductList_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEX_ProductList.MouseDown
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            mnuSelectALL.Tag = "GridEX_ProductList"
            mnuSelectNone.Tag = "GridEX_ProductList"
            Me.ContextMenuPopup.Show(Me)

        End If
    End Sub

    ''' <summary>
    ''' Same pattern as the status handler, but with no DBNull test: each Rules row's Column2 is
    ''' compared with the key directly.
    ''' </summary>
    Private Sub GridEX_ProductList_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX_ProductList.CellValueChanged

        Try
            If e.Column.ActAsSelector Then
                Dim bValue As Boolean = False
                bValue = GridEX_ProductList.GetRow().IsChecked
                Dim rowString As String
                rowString = GridEX_ProductList.GetRow().DataRow.Key
                For Each dr As System.Data.DataRow In UsrViewOpportunityList.oDSOpportunityProductList.Tables("Rules").Rows
                    If dr("Column2") = rowString Then
                        dr("isEnabled") = bValue
                    End If
                Next
                UsrViewOpportunityList.oDSOpportunityProductList.WriteXml(PreferencesOLP.xmlFileNameOpportunityProductList, System.Data.XmlWriteMode.WriteSchema)
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX_ProductList_CellValueChanged : ")
        End Try
    End Sub

    Private Sub GridEX_ProductList_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX_ProductList.LoadingRow
        Try
            If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
                e.Row.IsChecked = CType(e.Row.DataRow, myGridEXFormatCondition).Enabled
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX_ProductList_LoadingRow : ")
        End Try
    End Sub

    ''' <summary>
    ''' Fires for process and stage nodes alike, since both carry their ID in Tag; nodes without a
    ''' Tag are ignored. The row whose Key matches the Tag gets the node's state as text, so state 3
    ''' becomes Value1 "3". Only states 0 to 3 are stored, and any other state leaves the row
    ''' unchanged. BindProcess reads Value1 back, checking stages whose value is 2.
    ''' </summary>
    Private Sub usrSettingsProcess_CheckChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles usrProcessTreeView.CheckChanged

        Dim CheckNode As System.Windows.Forms.TreeNode
        CheckNode = e.Node
        If CheckNode.Tag Is Nothing Then Exit Sub
        Dim foundrow As System.Data.DataRow
        For Each foundrow In UsrViewOpportunityList.oDSOpportunityProcess.Tables(0).Rows
            If (foundrow("Key").ToString = CheckNode.Tag.ToString) Then
                Select Case usrProcessTreeView.GetTreeNodeState(CheckNode)
                    Case 2
                        foundrow("Value1") = "2"
                    Case 3
                        foundrow("Value1") = "3"
                    Case 0
                        foundrow("Value1") = "0"
                    Case 1
                        foundrow("Value1") = "1"
                End Select
                Exit For
            End If
        Next

        ' AcceptChanges marks the rows unchanged before the write. The file is written even when
        ' no row matched, in which case it holds the same data as before.
        UsrViewOpportunityList.oDSOpportunityProcess.Tables(0).AcceptChanges()
        UsrViewOpportunityList.oDSOpportunityProcess.WriteXml(PreferencesOLP.xmlFileNameOpportunityProcess, System.Data.XmlWriteMode.WriteSchema)

    End Sub

    ''' <summary>
    ''' Tags the shared menu with GridEX_AvailUsers on a right click, as the other grids do.
    ''' </summary>
    Private Sub GridEX_AvailUsers_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEX_AvailUsers.MouseDown
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            mnuSelectALL.Tag = "GridEX_AvailUsers"
            mnuSelectNone.Tag = "GridEX_AvailUsers"
            Me.ContextMenuPopup.Show(Me)

        End If
    End Sub

    ''' <summary>
    ''' Same pattern as the other grids, but the rows live in oDSTasksAvailUsers and are written to
    ''' the opportunity users file.
    ''' </summary>
    Private Sub GridEX_AvailUsers_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX_AvailUsers.CellValueChanged

        Try
            If e.Column.ActAsSelector Then
                Dim bValue As Boolean = False
                bValue = GridEX_AvailUsers.GetRow().IsChecked
                Dim rowString As String
                rowString = GridEX_AvailUsers.GetRow().DataRow.Key
                For Each dr As System.Data.DataRow In UsrViewOpportunityList.oDSTasksAvailUsers.Tables("Rules").Rows
                    If dr("Column2") = rowString Then
                        dr("isEnabled") = bValue
                    End If

                Next
                UsrViewOpportunityList.oDSTasksAvailUsers.WriteXml(PreferencesOLP.xmlFileNameOpportunityAvailUsers, System.Data.XmlWriteMode.WriteSchema)
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX_AvailUsers_CellValueChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Same as the other LoadingRow handlers but without a Try, so a failed cast is not logged here
    ''' and reaches the grid.
    ''' </summary>
    Private Sub GridEX_AvailUsers_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX_AvailUsers.LoadingRow
        If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
            e.Row.IsChecked = CType(e.Row.DataRow, myGridEXFormatCondition).Enabled
        End If
    End Sub

    ''' <summary>
    ''' Tag is upper-cased and compared with upper-cased names, so the match ignores case. Each
    ''' active case sets isEnabled to the string "TRUE" on every Rules row of one dataset and
    ''' rewrites that dataset's file. The right-click handlers here set GridEX_Status,
    ''' GridEX_ProductList or GridEX_AvailUsers. GridEX_DateRange and Stages change nothing, and an
    ''' unmatched name writes nothing.
    ''' </summary>
    Public Sub mnuSelectAll_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuSelectALL.Click
        Select Case sender.tag.ToString.ToUpper

            Case "GridEX_ColorRules".ToUpper
                For Each dr As System.Data.DataRow In UsrViewOpportunityList.oDSTasksColorsRules.Tables("Rules").Rows
                    dr("isEnabled") = "TRUE"
                Next
                UsrViewOpportunityList.oDSTasksColorsRules.WriteXml(PreferencesOLP.xmlFileNameColorRules, System.Data.XmlWriteMode.WriteSchema)
            Case "GridEX_DateRange".ToUpper
            Case "GridEX_ProductList".ToUpper
                For Each dr As System.Data.DataRow In UsrViewOpportunityList.oDSOpportunityProductList.Tables("Rules").Rows
                    dr("isEnabled") = "TRUE"
                Next
                UsrViewOpportunityList.oDSOpportunityProductList.WriteXml(PreferencesOLP.xmlFileNameOpportunityProductList, System.Data.XmlWriteMode.WriteSchema)
            Case "GridEX_Process".ToUpper
                For Each dr As System.Data.DataRow In UsrViewOpportunityList.oDSOpportunityProcess.Tables("Rules").Rows
                    dr("isEnabled") = "TRUE"
                Next
                UsrViewOpportunityList.oDSOpportunityProcess.WriteXml(PreferencesOLP.xmlFileNameOpportunityProcess, System.Data.XmlWriteMode.WriteSchema)
            Case "GridEX_Status".ToUpper
                For Each dr As System.Data.DataRow In UsrViewOpportunityList.oDSOpportunityStatus.Tables("Rules").Rows
                    dr("isEnabled") = "TRUE"
                Next
                UsrViewOpportunityList.oDSOpportunityStatus.WriteXml(PreferencesOLP.xmlFileNameOpportunityStatus, System.Data.XmlWriteMode.WriteSchema)
            Case "GridEX_AvailUsers".ToUpper
                For Each dr As System.Data.DataRow In UsrViewOpportunityList.oDSTasksAvailUsers.Tables("Rules").Rows
                    dr("isEnabled") = "TRUE"
                Next
                UsrViewOpportunityList.oDSTasksAvailUsers.WriteXml(PreferencesOLP.xmlFileNameOpportunityAvailUsers, System.Data.XmlWriteMode.WriteSchema)
            Case "GridEX_Options".ToUpper
                For Each dr As System.Data.DataRow In UsrViewOpportunityList.oDSTasksOptions.Tables("Rules").Rows
                    dr("isEnabled") = "TRUE"
                Next
                UsrViewOpportunityList.oDSTasksOptions.WriteXml(PreferencesOLP.xmlFileNameTaskOptions, System.Data.XmlWriteMode.WriteSchema)
            Case "Stages".ToUpper

        End Select

        ' Rebinds everything from disk after the write, so the grids and a newly built process
        ' tree show the new values.
        BindGridExArrays()

    End Sub

    ''' <summary>
    ''' Mirrors mnuSelectAll_Click but writes "FALSE"; it has no Stages case, so that name changes
    ''' nothing here.
    ''' </summary>
    Public Sub mnuSelectNone_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuSelectNone.Click

        Select Case sender.tag.ToString.ToUpper
            Case "GridEX_ColorRules".ToUpper
                For Each dr As System.Data.DataRow In UsrViewOpportunityList.oDSTasksColorsRules.Tables("Rules").Rows
                    dr("isEnabled") = "FALSE"
                Next
                UsrViewOpportunityList.oDSTasksColorsRules.WriteXml(PreferencesOLP.xmlFileNameColorRules, System.Data.XmlWriteMode.WriteSchema)
            Case "GridEX_DateRange".ToUpper
            Case "GridEX_ProductList".ToUpper
                For Each dr As System.Data.DataRow In UsrViewOpportunityList.oDSOpportunityProductList.Tables("Rules").Rows
                    dr("isEnabled") = "FALSE"
                Next
                UsrViewOpportunityList.oDSOpportunityProductList.WriteXml(PreferencesOLP.xmlFileNameOpportunityProductList, System.Data.XmlWriteMode.WriteSchema)
            Case "GridEX_Process".ToUpper
                For Each dr As System.Data.DataRow In UsrViewOpportunityList.oDSOpportunityProcess.Tables("Rules").Rows
                    dr("isEnabled") = "FALSE"
                Next
                UsrViewOpportunityList.oDSOpportunityProcess.WriteXml(PreferencesOLP.xmlFileNameOpportunityProcess, System.Data.XmlWriteMode.WriteSchema)
            Case "GridEX_Status".ToUpper
                For Each dr As System.Data.DataRow In UsrViewOpportunityList.oDSOpportunityStatus.Tables("Rules").Rows
                    dr("isEnabled") = "FALSE"
                Next
                UsrViewOpportunityList.oDSOpportunityStatus.WriteXml(PreferencesOLP.xmlFileNameOpportunityStatus, System.Data.XmlWriteMode.WriteSchema)
            Case "GridEX_AvailUsers".ToUpper
                For Each dr As System.Data.DataRow In UsrViewOpportunityList.oDSTasksAvailUsers.Tables("Rules").Rows
                    dr("isEnabled") = "FALSE"
                Next
                UsrViewOpportunityList.oDSTasksAvailUsers.WriteXml(PreferencesOLP.xmlFileNameOpportunityAvailUsers, System.Data.XmlWriteMode.WriteSchema)
            Case "GridEX_Options".ToUpper
                For Each dr As System.Data.DataRow In UsrViewOpportunityList.oDSTasksOptions.Tables("Rules").Rows
                    dr("isEnabled") = "FALSE"
                Next
                UsrViewOpportunityList.oDSTasksOptions.WriteXml(PreferencesOLP.xmlFileNameTaskOptions, System.Data.XmlWriteMode.WriteSchema)
        End Select

        ' Rebinding rebuilds the tree and refreshes the grids from the files just written.
        BindGridExArrays()

    End Sub

    ''' <summary>
    ''' Every change was already written to disk as it was made, so closing needs no save step.
    ''' </summary>
    Private Sub uiBtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnClose.Click

        Close()

    End Sub

End Class
