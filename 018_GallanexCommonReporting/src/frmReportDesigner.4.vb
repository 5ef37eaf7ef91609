' Keeps a DevExpress report designer's field list, its dashboard grid and the report's stored
' query in step with the ActiveQueryBuilder query, and handles the menu commands that save, run,
' delete and back up the report. RefreshFieldList builds a schema DataSet from the current query
' and passes it to the designer through the component-change service. It also hooks ComponentAdded
' so that dropped bound controls get unique names. UpdateReport copies the builder's SQL and
' layout into the Report object and marks the designer as changed. The save and run handlers call
' it first, so what is written or run matches the builder; SaveReport then refreshes the field
' list, writes the layout and zips a backup.
Imports DevExpress.XtraReports.UserDesigner
Imports Gallanex.Common.Classes

Imports Gallanex.Common.Utilities

Partial Public Class frmReportDesigner
    Inherits Form


#Region "Methods"

    ''' <summary>
    ''' Rebuilds the designer's field list. It removes old DataSet components, lets the user
    ''' relocate missing subreport files, builds a schema from the query, adds calculated-field
    ''' columns, then raises a component-changed notification so the field list reads the new
    ''' schema. The ShowDisplayNames argument is not read in this body.
    ''' </summary>
    Public Sub RefreshFieldList(ByVal ShowDisplayNames As Boolean)
        Try
            Dim shown As Boolean = False
            ' Without a design panel there is no designer host or services to work with, so the
            ' method does nothing.
            If DesignPanel Is Nothing Then Exit Sub
            ' The saved/changed state is captured here and written back at the end, so refreshing
            ' the field list on its own does not leave the report in a different state.
            Dim ReportState As ReportState = DesignPanel.ReportState


            Dim host As ComponentModel.Design.IDesignerHost = TryCast(DesignPanel.GetService(GetType(ComponentModel.Design.IDesignerHost)), ComponentModel.Design.IDesignerHost)

            'remove any old feild list
            For Each cmpnt As ComponentModel.IComponent In host.Container.Components
                ' The exact-type comparison matches only components whose runtime type is DataSet
                ' itself, and likewise XRSubreport for the next check.
                If cmpnt.GetType Is GetType(DataSet) Then DevExpress.XtraReports.Design.DesignToolHelper.RemoveFromContainer(host, cmpnt)
                If cmpnt.GetType Is GetType(DevExpress.XtraReports.UI.XRSubreport) Then
                    Dim sr As DevExpress.XtraReports.UI.XRSubreport = CType(cmpnt, DevExpress.XtraReports.UI.XRSubreport)
                    ' When a subreport file is missing, the user is told and offered a file
                    ' dialog. If the dialog is cancelled, ReportSourceUrl keeps its old path.
                    If Not System.IO.File.Exists(sr.ReportSourceUrl) Then
                        MessageBox.Show("The sub report " & System.IO.Path.GetFileName(sr.ReportSourceUrl).ToUpper & " was not found. Please locate it on the next window.", "Impact Report Designer", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Dim ofd As New OpenFileDialog()
                        ' The trailing backslash makes the dialog open inside the folder of the
                        ' report being edited.
                        ofd.InitialDirectory = System.IO.Path.GetDirectoryName(RepxFileName) & "\"
                        ofd.DefaultExt = "repx"
                        ofd.Filter = "Impact Report (*.repx)|*.repx|All Files| *.*"
                        If ofd.ShowDialog(Me) = DialogResult.OK Then
                            sr.ReportSourceUrl = ofd.FileName
                        End If
                    End If
                End If
            Next

            'Create the field schema

            Dim repxdata As New DataSet

            'Create an empty data set from the current query
            Try
                ' In this mode nothing is fetched, so repxdata stays the empty DataSet created
                ' above and no calculated-field columns can be matched to tables.
                If QuickBooksMode Then
                Else
                    repxdata = Nothing
                    ' Builds the schema from the report and the query builder. Any failure is
                    ' logged with a GetDataSet tag and the method carries on.
                    repxdata = Data.GetDataSet(Report, QueryBuilder1, True, True)
                End If


            Catch ex As Exception
                LogError.Write(ex, "RefreshFieldList: GetDataSet")
            End Try


            'add the calculated fields to the schema

            For Each cf As DevExpress.XtraReports.UI.CalculatedField In Report.CalculatedFields
                ' Only the text after the last dot of the calculated field's DataMember is used as
                ' the table name. For example "Orders.OrderLines" gives "OrderLines", and a member
                ' with no dot is used whole.
                Dim dm As String = String.Empty
                If cf.DataMember.Contains(".") Then dm = cf.DataMember.Substring(cf.DataMember.LastIndexOf(".") + 1) Else dm = cf.DataMember
                ' Calculated fields whose table is not in the schema are skipped, and a column
                ' that already has the field's name is not added a second time.
                If Not repxdata.Tables(dm) Is Nothing Then
                    If repxdata.Tables(dm).Columns(cf.Name) Is Nothing Then repxdata.Tables(dm).Columns.Add(cf.Name)
                End If
            Next
            'sort the fieldslist
            Try
                ' The field list control is reached as the first child of the first child of the
                ' dock panel. Any failure while sorting it is swallowed, so sorting never stops
                ' the refresh.
                If XrDesignDockManager1(DesignDockPanelType.FieldList) IsNot Nothing Then
                    Dim xrFieldList As XRDesignFieldList
                    xrFieldList = CType(XrDesignDockManager1(DesignDockPanelType.FieldList).Controls(0).Controls(0), XRDesignFieldList)
                    xrFieldList.SortOrder = SortOrder.Ascending
                End If
            Catch ex As Exception
                'fails if no selected obect?
            End Try
            FieldListDockPanel1.ShowNodeToolTips = True
            FieldListDockPanel1.ShowParametersNode = False
            ' With exactly one table every node is expanded; with several tables the list is only
            ' repainted and its nodes keep their expansion.
            If Report.DataSource.Tables.count = 1 Then
                FieldListDockPanel1.ExpandAll()
            Else
                FieldListDockPanel1.Refresh()
            End If
            FieldListDockPanel1.UpdateDataSource(host)
            ' The component-change service also raises ComponentAdded, which is used below to name
            ' new controls.
            Dim svc As ComponentModel.Design.IComponentChangeService = TryCast(DesignPanel.GetService(GetType(ComponentModel.Design.IComponentChangeService)), ComponentModel.Design.IComponentChangeService)
            'Given the dataset - invoke a "componentchanged" - which refreshes the field list with the correct refreshfields
            svc.OnComponentChanged(repxdata, Nothing, Nothing, Nothing)
            ' Removing the handler before adding it keeps at most one subscription, even though
            ' RefreshFieldList runs on every save and every calculated-field edit.
            RemoveHandler svc.ComponentAdded, AddressOf svc_ComponentAdded
            AddHandler svc.ComponentAdded, AddressOf svc_ComponentAdded


            repxdata = Nothing
            ' Puts back the state captured at the start, undoing any change the container edits
            ' and notification made.
            DesignPanel.ReportState = ReportState

        Catch ex As OleDb.OleDbException
            ' Only this exact provider message gets special handling: the user may run the repair
            ' routine for the missing procedure. Every other OleDb error is rethrown to the caller
            ' instead of being logged here.
            If ex.Message = "Could not find stored procedure 'dbo.PRC_CLR_GET_ACTIVITIES'." Then
                If MessageBox.Show("The procedure PRC_CLR_GET_ACTIVITIES is missing in your database." & vbCrLf & vbCrLf &
                  "Do you want to fix this now?", "Query Builder", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                    Activities.FIX_PRC_CLR_GET_ACTIVITIES(HostFramework)
                End If
            Else
                Throw ex
            End If
        Catch ex As Exception
            LogError.Write(ex, "RefreshFieldList")
        End Try

    End Sub

    ''' <summary>
    ''' When a control with a Text binding is added, it is renamed to the last segment of the
    ''' binding's DataMember plus "_test", with a counter added until the name is free. For example
    ''' "Customers.Name" gives "Name_test", then "Name_test1", then "Name_test2".
    ''' </summary>
    Private Sub svc_ComponentAdded(sender As System.Object, e As ComponentModel.Design.ComponentEventArgs)
        Dim ctl As DevExpress.XtraReports.UI.XRControl = TryCast(e.Component, DevExpress.XtraReports.UI.XRControl)
        If ctl IsNot Nothing Then
            If ctl.DataBindings("Text") IsNot Nothing Then
                Dim properties As ComponentModel.PropertyDescriptorCollection
                properties = ComponentModel.TypeDescriptor.GetProperties(ctl)
                Dim sBaseName As String = ctl.DataBindings("Text").DataMember.Substring(ctl.DataBindings("Text").DataMember.LastIndexOf(".") + 1) & "_test"
                Dim sFindName As String = sBaseName
                ' The designer host is taken from the new control's own site, so the name is
                ' checked against the container the control was added to.
                Dim host As ComponentModel.Design.IDesignerHost = TryCast(ctl.Site.GetService(GetType(ComponentModel.Design.IDesignerHost)), ComponentModel.Design.IDesignerHost)
                Dim iCount As Integer = 1
                Do While host.Container.Components.Item(sFindName) IsNot Nothing
                    sFindName = sBaseName & iCount
                    iCount = iCount + 1
                Loop
                ' Both the site name and the Name property are set, so the designer container and
                ' the property grid report the same name.
                ctl.Site.Name = sFindName
                properties("Name").SetValue(ctl, sFindName)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills the dashboard tab's GridEX with the report's query results. It sets image column sizes
    ''' and replaces captions of columns that match the column metadata table with their data member
    ''' names.
    ''' </summary>
    Private Sub PopulateDashboard()
        Try

            XtraTabPageDashboard.Text = Utilities.Computer.JustFileNameNoExt(Report.ReportPath)
            GridEXDashboard.DataSource = Nothing
            GridEXDashboard.RootTable = Nothing

            'fetch the data for the dashboard
            Dim DatasetCurrent As New DataSet
            ' Lets the cleared grid and new tab title repaint before the fetch, which may be slow.
            Windows.Forms.Application.DoEvents()
            Try
                ' Fetch failures are ignored. The grid then binds to the empty DataSet created
                ' above, which has zero tables and so takes the multi-table branch.
                DatasetCurrent = Data.GetDataSet(Report.CurrentConnectionString, Report.CurrentDatabase, Report.ReportDataSet, Report.QueryString, Report.QueryTableName, False, True)
            Catch ex As Exception
            End Try

            ' A single table is bound directly. Zero or several tables bind the whole DataSet and
            ' retrieve the structure with the True argument.
            If DatasetCurrent.Tables.Count = 1 Then
                GridEXDashboard.DataSource = DatasetCurrent.Tables(0)
                GridEXDashboard.RetrieveStructure()
            Else
                GridEXDashboard.DataSource = DatasetCurrent
                GridEXDashboard.RetrieveStructure(True)
            End If
            'set the size for the images
            For Each c As Janus.Windows.GridEX.GridEXColumn In  _
            GridEXDashboard.RootTable.Columns
                If c.ColumnType = Janus.Windows.GridEX.ColumnType.Image Then c.BoundImageSize = New Size(18, 18)
            Next
            'always set the size for the images - so we have consistancy from module to module
            If GridEXDashboard.RootTable.ChildTables.Count Then
                For Each c As Janus.Windows.GridEX.GridEXColumn In  _
                GridEXDashboard.RootTable.ChildTables(0).Columns
                    If c.ColumnType = Janus.Windows.GridEX.ColumnType.Image Then c.BoundImageSize = New Size(18, 18)
                Next
            End If

            ' For each metadata table in the query builder, each root column is looked up in
            ' dtACT_COLUMNS by FUNCTIONCOLUMN and view name. The lookup tries the caption first
            ' and then the data member, and a match resets the caption to the DataMember. Metadata
            ' objects that are not tables are skipped.
            For mo As Integer = 0 To QueryBuilder1.MetadataContainer.Count - 1
                Dim t As ActiveDatabaseSoftware.ActiveQueryBuilder.MetadataObject = QueryBuilder1.MetadataContainer(mo)
                If TypeOf t Is ActiveDatabaseSoftware.ActiveQueryBuilder.MetadataTable Then
                    For Each c As Janus.Windows.GridEX.GridEXColumn In  _
                    GridEXDashboard.RootTable.Columns
                        Dim drColumn() As DataRow = Nothing
                        drColumn = dtACT_COLUMNS.Select("(FUNCTIONCOLUMN = '" & c.Caption & "') AND (PROVIDER_VIEWNAME = '" & t.NameStrNotQuoted & "')")
                        If drColumn.Length = 0 Then drColumn = dtACT_COLUMNS.Select("(FUNCTIONCOLUMN = '" & c.DataMember & "') AND (PROVIDER_VIEWNAME = '" & t.NameStrNotQuoted & "')")
                        If drColumn.Length > 0 Then c.Caption = c.DataMember
                    Next
                Else

                End If
            Next


            ' Automatic stretching to the grid width is turned off. The checkbox then decides
            ' whether columns are sized once to their content.
            GridEXDashboard.ColumnAutoResize = False
            If chkAutoReziseColumnsDashboard.Checked Then GridEXDashboard.AutoSizeColumns()
            GridEXDashboard.ExpandRecords()
        Catch ex As Exception
            LogError.Write(ex, "PopulateDashboard")
        End Try

    End Sub


#End Region

#Region "Events"

    ''' <summary>
    ''' When a data source's field list is customised, each of its fields is found in, or added to,
    ''' the active union subquery's criteria list and marked selected. Nothing happens for an empty
    ''' field list. EndUpdate sits in Finally so the list is not left in update mode after an
    ''' exception.
    ''' </summary>
    Private Sub QueryBuilder1_CustomizeDatasourceFieldList(ByVal queryBuilder As ActiveDatabaseSoftware.ActiveQueryBuilder.QueryBuilder, ByVal datasource As ActiveDatabaseSoftware.ActiveQueryBuilder.DataSource, ByVal fieldList As ActiveDatabaseSoftware.ActiveQueryBuilder.MetadataFieldList)
        Try
            If fieldList.Count > 0 Then
                Dim catalog As ActiveDatabaseSoftware.ActiveQueryBuilder.CriteriaList = QueryBuilder1.ActiveSubQuery.ActiveUnionSubquery.CriteriaList

                catalog.BeginUpdate()
                Try
                    For i As Integer = 0 To datasource.Fields.Count - 1
                        Dim item As ActiveDatabaseSoftware.ActiveQueryBuilder.CriteriaItem = _
                              catalog.FindField(datasource, datasource.Fields(i).Name)
                        If item Is Nothing Then
                            item = catalog.AddField(datasource, datasource.Fields(i).Name)
                        End If

                        ' Fields that were already present are selected as well, not only newly
                        ' added ones.
                        item.Select = True
                    Next

                Finally
                    catalog.EndUpdate()
                End Try
            End If
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    Private Sub QueryBuilder1_DiagramObjectAdded(ByVal query As ActiveDatabaseSoftware.ActiveQueryBuilder.UnionSubQuery, ByVal addedObject As ActiveDatabaseSoftware.ActiveQueryBuilder.DataSource)
        Try
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    Private Sub QueryBuilder1_SizeChanged(sender As Object, e As EventArgs) Handles QueryBuilder1.SizeChanged

        Try
        Catch ex As Exception
            LogError.Write(ex, "QueryBuilder1_SizeChanged:Save")
        End Try
    End Sub

    ''' <summary>
    ''' Toggling the option rebuilds the whole dashboard, including a fresh data fetch.
    ''' </summary>
    Private Sub chkAutoReziseColumnsDashboard_CheckedChanged(sender As Object, e As EventArgs) Handles chkAutoReziseColumnsDashboard.CheckedChanged
        PopulateDashboard()
    End Sub

    ''' <summary>
    ''' UpdateReport runs first so the saved layout carries the query builder's current SQL and
    ''' layout.
    ''' </summary>
    Private Sub bar_SaveReport_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        UpdateReport()
        SaveReport()
    End Sub

    Private Sub mnu_ReportRun_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnu_RunReport.ItemClick
        Try
            UpdateReport()
            ' UpdateReport may itself set the Changed state just before this check. The prompt
            ' defaults to No; Yes saves first, No runs without saving, and Cancel stops before
            ' running.
            If DesignPanel.ReportState = ReportState.Changed Then
                Select Case MessageBox.Show("Save changes before running?", "Impact Report Designer", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                    Case Windows.Forms.DialogResult.Yes
                        SaveReport()
                    Case Windows.Forms.DialogResult.No
                    Case Windows.Forms.DialogResult.Cancel : Exit Sub
                End Select
            End If
            Cursor.Current = Cursors.WaitCursor
            Global.Gallanex.Common.Reporting.Report.RunReport(Report.CurrentConnectionString, Report.CurrentDatabase, Report.ReportPath, CurrentUserSecurityRole, ProductMode, Me, String.Empty)

        Catch ex As Exception
            LogError.Write(ex, "mnu_ReportRun_ItemClick")
        End Try
    End Sub


    ''' <summary>
    ''' The Scripts and Designer items toggle each other, so only the item for the tab not being
    ''' shown is enabled.
    ''' </summary>
    Private Sub mnu_Scripts_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnu_Scripts.ItemClick
        DesignPanel.ExecCommand(DevExpress.XtraReports.UserDesigner.ReportCommand.ShowScriptsTab)
        mnu_Scripts.Enabled = False
        mnu_Designer.Enabled = True
    End Sub

    Private Sub mnu_Designer_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnu_Designer.ItemClick
        DesignPanel.ExecCommand(DevExpress.XtraReports.UserDesigner.ReportCommand.ShowDesignerTab)
        mnu_Scripts.Enabled = True
        mnu_Designer.Enabled = False
    End Sub

    Private Sub mnu_CalculatedFields_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnu_CalculatedFields.ItemClick

        Try
            Dim host As ComponentModel.Design.IDesignerHost = CType(DesignPanel.GetService(GetType(ComponentModel.Design.IDesignerHost)), ComponentModel.Design.IDesignerHost)
            ' Opens the designer's collection editor for the report's CalculatedFields. The field
            ' list is then refreshed so new or renamed calculated fields appear as columns.
            DevExpress.Utils.Design.EditorContextHelper.EditValue(host.GetDesigner(Report), Report, "CalculatedFields")

            RefreshFieldList(True)

        Catch ex As Exception
            LogError.Write(ex, "mnu_CalculatedFields_ItemClick:Save")
        End Try

    End Sub

    Private Sub mnu_Formatting_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnu_Formatting.ItemClick

        Try

            Dim panel As DevExpress.XtraReports.UserDesigner.XRDesignPanel = Me.XrDesignMdiController1.ActiveDesignPanel
            ' The formatting rules editor opens only when the active design panel exists and has
            ' at least one selected component; otherwise the click does nothing.
            If panel IsNot Nothing AndAlso (panel.GetSelectedComponents().Length > 0) Then
                Dim frm As DevExpress.XtraReports.Design.FormattingRulesEditorForm = New DevExpress.XtraReports.Design.FormattingRulesEditorForm(panel, Nothing)
                frm.ShowDialog()
            End If
        Catch ex As Exception
            LogError.Write(ex, "mnu_CalculatedFields_ItemClick:Save")
        End Try

    End Sub

    Private Sub mnu_FormatRules_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnu_FormatRules.ItemClick
        Try

            ' Opens the formatting rule sheet editor for the whole report rather than for a
            ' selection.
            Dim fre As New DevExpress.XtraReports.Design.FormattingRuleSheetEditorForm(Report, Nothing)
            fre.ShowDialog()

        Catch ex As Exception
            LogError.Write(ex, "mnu_FormatRules_ItemClick")
        End Try

    End Sub

#End Region

#Region "Shared"

    ''' <summary>
    ''' Refreshes the query and table UI, then copies the builder's state into the Report. When no
    ''' named dataset is set, the SQL is compared ignoring case and, if different, stored and the
    ''' designer marked Changed. With a named dataset only the layout is synced.
    ''' </summary>
    Public Sub UpdateReport()
        Try

            UpdateQueryUI()
            UpdateTableUI()
            If Report Is Nothing Then Exit Sub
            If Report.ReportDataSet = String.Empty Then
                If Report.QueryString.ToUpper <> QueryBuilder1.SQL.ToUpper Then
                    DesignPanel.ReportState = DevExpress.XtraReports.UserDesigner.ReportState.Changed
                    Report.QueryString = QueryBuilder1.SQL

                    ' Rewrites a STATUSNUM criterion to STATUS. For example "WHERE
                    ' OPPORTUNITY.STATUSNUM = 2" becomes "WHERE OPPORTUNITY.STATUS = 2".
                    If Report.QueryString.ToUpper.Contains("OPPORTUNITY.STATUSNUM = ") Then
                        Report.QueryString = Report.QueryString.Replace("OPPORTUNITY.STATUSNUM = ", "OPPORTUNITY.STATUS = ")
                    End If

                End If
                ' Because of this outer comparison ignoring case, a layout that differs only in
                ' letter case never updates the report or flags a change.
                If Report.QueryLayout.ToUpper <> QueryBuilder1.LayoutSQL.ToString.ToUpper Then
                    If Report.QueryLayout <> QueryBuilder1.LayoutSQL.ToString Then 'not sure I understand this, but need it because on load this gets loaded, and when it goes to check for changes this will erroneously set 'modified' flag
                        Report.QueryLayout = QueryBuilder1.LayoutSQL.ToString
                        DesignPanel.ReportState = DevExpress.XtraReports.UserDesigner.ReportState.Changed
                    End If

                End If
            Else
                If Report.QueryLayout.ToUpper <> QueryBuilder1.LayoutSQL.ToString.ToUpper Then
                    If Report.QueryLayout <> QueryBuilder1.LayoutSQL.ToString Then 'not sure I understand this, but need it because on load this gets loaded, and when it goes to check for changes this will erroneously set 'modified' flag
                        Report.QueryLayout = QueryBuilder1.LayoutSQL.ToString
                        DesignPanel.ReportState = DevExpress.XtraReports.UserDesigner.ReportState.Changed
                    End If

                End If


                ' A report bound to a named dataset keeps no SQL of its own.
                Report.QueryString = String.Empty
            End If

        Catch ex As Exception
            LogError.Write(ex, "UpdateReport")
        End Try

    End Sub

    ''' <summary>
    ''' Writes the builder's SQL and layout into the first row of QueryFile and serialises the table
    ''' to QryxFileName. That row must already exist.
    ''' </summary>
    Public Sub SaveQuery()
        Try
            odtQueryTable.QueryFile.Rows(0)("QueryString") = QueryBuilder1.SQL
            odtQueryTable.QueryFile.Rows(0)("QueryLayout") = QueryBuilder1.LayoutSQL
            odtQueryTable.WriteXml(QryxFileName)

        Catch ex As Exception
            LogError.Write(ex, "SaveQuery")
        End Try

    End Sub


    Public Sub SaveReport()
        Try

            ' Both paths are made full before the prefix test, which ignores case. A report under
            ' the temp folder is therefore sent to Save As instead of being overwritten there.
            Dim tempDir As String = IO.Path.GetFullPath(IO.Path.GetTempPath())
            Dim filePath As String = IO.Path.GetFullPath(RepxFileName)

            Dim inTemp As Boolean = filePath.StartsWith(tempDir, StringComparison.OrdinalIgnoreCase)
            If (inTemp) Then
                SaveReportAS(Nothing, Nothing)
                Exit Sub
            End If

            If Report Is Nothing Then
                MessageBox.Show("Could not save at this time.", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            Cursor.Current = Cursors.WaitCursor

            ' The field list is refreshed before writing. RefreshFieldList restores the report
            ' state itself, so the Saved state set below is not overridden by it.
            RefreshFieldList(False)

            'save the schedule
            UsrReportOptions1.SaveReminder()

            usrReportEmail1.SaveEmail()


            ' FileMode.Create truncates an existing file, so the layout fully replaces the
            ' previous one.
            Using f As New System.IO.FileStream(Report.ReportPath, IO.FileMode.Create, IO.FileAccess.ReadWrite, IO.FileShare.ReadWrite)
                Report.SaveLayout(f)
            End Using
            ' The state is marked Saved only after the layout is written. If an exception occurs
            ' earlier, it is logged and the state stays as it was.
            DesignPanel.ReportState = ReportState.Saved

            ' The backup is skipped in this mode.
            If QuickBooksMode Then
            Else
                BackupSettings()
            End If

            Cursor.Current = Cursors.Default
        Catch ex As Exception
            LogError.Write(ex, "SaveReport")
        End Try
    End Sub

    ''' <summary>
    ''' After confirmation (default No), the scheduled task is removed, the report is marked Saved
    ''' and saved through SaveReport, then the layout file is deleted and the form closed.
    ''' </summary>
    Public Sub DeleteReport() Handles bbRemiderDelete.ItemClick


        Try

            If Report Is Nothing Then
                MessageBox.Show("Could not delete at this time.", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If


            If MessageBox.Show("Delete the reminder '" & Report.DisplayName & "'?" & ControlChars.Cr &
             ControlChars.Cr & "Deleting cannot be undone.", "Gallanex.UI.Impact.v12", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

                Try
                    ' Task removal is tried twice: once through a new TaskService after checking
                    ' the task exists, and once through the TaskService member directly. Failures
                    ' in either are ignored so the delete still goes ahead.
                    Dim schedserv As New Microsoft.Win32.TaskScheduler.TaskService
                    Dim myTask As Microsoft.Win32.TaskScheduler.Task = schedserv.FindTask(CurrentTaskName, True)
                    If Not myTask Is Nothing Then   'if the task is found, delete it
                        schedserv.RootFolder.DeleteTask(CurrentTaskName)
                    End If
                Catch ex As Exception
                    'if the user can not schedule tasks this will fail however it will still delete
                End Try

                'delete the task
                Try
                    TaskService.RootFolder.DeleteTask(CurrentTaskName)
                Catch ex As Exception
                    'if the user can not schedule tasks this will fail however it will still delete
                End Try

                ' Set before Close, so the caller of the form sees Yes.
                DialogResult = DialogResult.Yes

                DesignPanel.ReportState = DevExpress.XtraReports.UserDesigner.ReportState.Saved
                SaveReport()

                If System.IO.File.Exists(Report.ReportPath) Then
                    System.IO.File.Delete(Report.ReportPath)
                End If
                Me.Close()
                Cursor.Current = Cursors.Default
            End If
        Catch ex As Exception
            LogError.Write(ex, "DeleteReport")
        End Try

    End Sub

    ''' <summary>
    ''' Zips the subfolder under the workgroup path into the Backup zip, then copies that zip over
    ''' the one in Layouts.
    ''' </summary>
    Private Sub BackupSettings()
        Try
            ' Without a workgroup path there is nowhere to back up to, so nothing happens.
            If CurrentWorkGroupPath = String.Empty Then Exit Sub
            Dim SyncFileName As String = CurrentWorkGroupPath & "\Layouts\Gallanex.UI.Impact.v12.zip"
            Dim BackupFileName As String = CurrentWorkGroupPath & "\Backup\Gallanex.UI.Impact.v12.zip"

            Dim SaveOK As Boolean = True
            Dim RetryCount As Integer = 0
            ' Waits up to about eleven seconds for the backup zip to become free. Each pass sleeps
            ' one second, and on the eleventh pass RetryCount reaches 11, which is over 10, so the
            ' backup is abandoned.
            While Utilities.Computer.FileInUse(BackupFileName)
                Threading.Thread.Sleep(1000)
                RetryCount += 1
                If RetryCount > 10 Then
                    SaveOK = False
                    Exit While
                End If
            End While

            If SaveOK Then
                ' The Layouts copy is made only from a zip that was written successfully; a failed
                ' zip only shows a message.
                If Global.Gallanex.Common.Utilities.Zip.ZipUtil.ZipFiles(CurrentWorkGroupPath & "\Gallanex\", BackupFileName, String.Empty) = False Then
                    MessageBox.Show("The backup and sync zip files have NOT been saved.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Else
                    IO.File.Copy(BackupFileName, SyncFileName, True)
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "BackupSettings")
        End Try
    End Sub

    Private Sub mnu_close_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)

        Me.Close()
    End Sub

    Private Sub mnu_Help_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        ' Opens the help page in the default browser through the shell.
        Process.Start("https://www.product-help.example/support/column_tab.htm")
    End Sub

    Private Sub mnu_HelpPageLayout_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        Process.Start("https://www.product-help.example/support/page_layout_tab.htm")
    End Sub

    Private Sub mnu_HelpTabelBuilder_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnu_HelpTabelBuilder.ItemClick
        ' Shows the same help page as the query builder help item.
        Process.Start("https://www.product-help.example/support/query_builder_tab.htm")
    End Sub

    Private Sub mnu_HelpQueryBuilder_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        Process.Start("https://www.product-help.example/support/query_builder_tab.htm")
    End Sub


#End Region

End Class
