' Drives the report designer form's ribbon, query builders, designer field list and dashboard
' grid. Before each ribbon page switch, UpdateReport copies the active query builder's SQL and
' layout into Report and marks the designer changed when they differ. The switch then reloads
' Report.DataSource through GetDataSet and rebuilds the field list with RefreshFieldList. For the
' Tables and Query pages, the handler selects the Column page and shows the matching builder panel
' over it. Saving and running both call UpdateReport first, so the stored report matches what the
' builders show. AddHandlers attaches the event wiring the form relies on, and PreDispose detaches
' handlers and clears references before the form goes away.
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Reporting.CustomControls
Imports Gallanex.Common.Reporting.Gallanex.ReportDesigner
Imports Gallanex.Common.Utilities.Computer
Imports Gallanex.Common.Utilities.Email
Imports Gallanex.Common.Utilities.LogError
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.IO
Imports System.Runtime.InteropServices
Imports ActiveDatabaseSoftware.ActiveQueryBuilder
Imports ActiveDatabaseSoftware.ActiveQueryBuilder.View
Imports DevExpress.Data.Filtering
Imports DevExpress.Data.Filtering.Helpers
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraReports
Imports DevExpress.XtraReports.Parameters
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraReports.UserDesigner
Imports Janus.Data
Imports Janus.Windows
Imports Janus.Windows.GridEX
Partial Public Class frmReportDesigner
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

#Region "QueryBuilder Setup"
#Region "Main Events"

    ''' <summary>
    ''' Runs before the ribbon switches pages. It stores pending query edits with UpdateReport and
    ''' hides all three full-size panels, then shows only what the target page needs. The last
    ''' argument to GetDataSet is True for every page but the Dashboard, which passes False. OLE DB
    ''' errors open a dialog that can mail the failing query; any other exception is logged under
    ''' this method's name.
    ''' </summary>
    Private Sub RibbonControl_SelectedPageChanging(ByVal sender As Object, ByVal e As DevExpress.XtraBars.Ribbon.RibbonPageChangingEventArgs)
        Try
            Cursor.Current = Cursors.WaitCursor
            SuspendLayout()
            UpdateReport()
            If XtraTabControlDashboard.Visible = True Then
                XtraTabControlDashboard.Visible = False
            End If
            If pnlContainerFillQuery.Visible = True Then
                pnlContainerFillQuery.Visible = False
            End If
            If pnlContainerFillTables.Visible = True Then
                pnlContainerFillTables.Visible = False
            End If
            ' Both sides are upper-cased, so page names match without regard to case. A page
            ' matching no branch takes no action here but still reaches RefreshFieldList.
            Select Case e.Page.Name.ToUpper
                Case RibbonPageDashboard.Name.ToUpper
                    XtraTabControlDashboard.BringToFront()
                    XtraTabControlDashboard.Visible = True
                    ' PopulateDashboard fetches its own data with another GetDataSet call. This
                    ' assignment keeps Report.DataSource in step with what the grid shows.
                    Report.DataSource = GetDataSet(Report.CurrentConnectionString, Report.CurrentDatabase, Report.ReportDataSet, Report.QueryString, Report.QueryTableName, False)
                    PopulateDashboard()
                Case RibbonPageColumn.Name.ToUpper
                    Report.DataSource = GetDataSet(Report.CurrentConnectionString, Report.CurrentDatabase, Report.ReportDataSet, Report.QueryString, Report.QueryTableName, True)
                    ' On the Column page, Scripts is enabled and Designer disabled, the same state
                    ' mnu_Designer_ItemClick leaves.
                    mnu_Scripts.Enabled = True
                    mnu_Designer.Enabled = False
                Case RibbonPageTables.Name.ToUpper
                    Report.DataSource = GetDataSet(Report.CurrentConnectionString, Report.CurrentDatabase, Report.ReportDataSet, Report.QueryString, Report.QueryTableName, True)
                    ' Setting SelectedPage here would raise this event again. The handler is
                    ' detached first so the redirect to the Column page does not re-enter this
                    ' method. It is re-attached in the Finally below.
                    RemoveHandler RibbonControl.SelectedPageChanging, AddressOf RibbonControl_SelectedPageChanging
                    ' This nested SuspendLayout is balanced by the ResumeLayout at the end of this
                    ' branch. The outer one is balanced by the ResumeLayout in the Finally block of
                    ' this method.
                    SuspendLayout()
                    Try
                        XrDesignRibbonController1.RibbonControl.SelectedPage = RibbonPageColumn
                        pnlContainerFillTables.BringToFront()
                        pnlContainerFillTables.Visible = True
                    Finally
                        AddHandler RibbonControl.SelectedPageChanging, AddressOf RibbonControl_SelectedPageChanging
                        ResumeLayout()
                    End Try
                Case RibbonPageQuery.Name.ToUpper
                    Report.DataSource = GetDataSet(Report.CurrentConnectionString, Report.CurrentDatabase, Report.ReportDataSet, Report.QueryString, Report.QueryTableName, True)
                    RemoveHandler RibbonControl.SelectedPageChanging, AddressOf RibbonControl_SelectedPageChanging
                    SuspendLayout()
                    Try
                        XrDesignRibbonController1.RibbonControl.SelectedPage = RibbonPageColumn
                        pnlContainerFillQuery.BringToFront()
                        pnlContainerFillQuery.Visible = True
                    Finally
                        AddHandler RibbonControl.SelectedPageChanging, AddressOf RibbonControl_SelectedPageChanging
                        ResumeLayout()
                    End Try
                Case RibbonPageLayout.Name.ToUpper
                    ' On the Layout page, each usrListDataTables control in the table builder
                    ' panel refreshes its filters, but only if its report has the same ReportPath
                    ' as the report open in DesignPanel. Other controls in the panel are left
                    ' alone.
                    For Each ctrl As Control In SplitContainerTableBuilder.Panel2.Controls
                        If (TypeOf ctrl Is usrListDataTables) Then
                            If (CType(ctrl, usrListDataTables).Report.ReportPath = CType(DesignPanel.Report, XtraReportACT).ReportPath) Then
                                CType(ctrl, usrListDataTables).UpdateFilters()
                            End If
                        End If
                    Next
                Case "RibbonPageHTML".ToUpper

            End Select
            ' Runs for every page, so the field list reflects the data source just assigned above.
            RefreshFieldList(True)
        Catch oledbex As System.Data.OleDb.OleDbException
            ' The error dialog is given Report.QueryString alongside the exception. Answering Yes
            ' mails both through SendEmailviaOutLookSQL.
            Dim frmError As New frmErrorACTOLEDB(oledbex, Report.QueryString)
            If frmError.ShowDialog(FindForm()) = Windows.Forms.DialogResult.Yes Then
                Call SendEmailviaOutLookSQL(oledbex, Report.QueryString)
            End If
        Catch ex As Exception
            Call Write(ex, "RibbonControl_SelectedPageChanging")
        Finally
            ResumeLayout()
        End Try
    End Sub

    ''' <summary>
    ''' Detaches the query builder, syntax editor, ribbon and component-change handlers, then clears
    ''' references to ribbon, MDI and query metadata members. Once RibbonControl is Nothing, no code
    ''' that uses the ribbon can run on this form.
    ''' </summary>
    Public Sub PreDispose()
        RemoveHandler SyntaxEditorControl1.ModifiedChanged, AddressOf SyntaxEditorControl1_ModifiedChanged
        RemoveHandler QueryBuilder1.LinkCreating, AddressOf queryBuilder1_LinkCreating
        RemoveHandler QueryBuilder1.DiagramObjectAdding, AddressOf queryBuilder1_DiagramObjectAdding
        RemoveHandler QueryBuilder1.DatasourceFieldAdding, AddressOf queryBuilder1_DatasourceFieldAdding
        RemoveHandler QueryBuilder1.DatasourceFieldAdded, AddressOf queryBuilder1_DatasourceFieldAdded
        RemoveHandler QueryBuilder1.Load, AddressOf queryBuilder1_Load
        RemoveHandler queryBuilderTables.LinkCreating, AddressOf queryBuilderTables_LinkCreating
        RemoveHandler queryBuilderTables.DiagramObjectAdding, AddressOf queryBuilderTables_DiagramObjectAdding
        RemoveHandler queryBuilderTables.DiagramObjectDeleting, AddressOf queryBuilderTables_DiagramObjectDeleting
        RemoveHandler queryBuilderTables.DatasourceFieldAdding, AddressOf queryBuilderTables_DatasourceFieldAdding
        RemoveHandler RibbonControl.SelectedPageChanging, AddressOf RibbonControl_SelectedPageChanging
        RemoveHandler componentChangeService.ComponentAdded, AddressOf componentChangeService_ComponentAdded
        RemoveHandler RibbonControl.SelectedPageChanging, AddressOf RibbonControl_SelectedPageChanging
        RemoveHandler RibbonControl.SelectedPageChanging, AddressOf RibbonControl_SelectedPageChanging
        RemoveHandler RibbonControl.SelectedPageChanging, AddressOf RibbonControl_SelectedPageChanging
        RemoveHandler queryBuilderTables.DiagramObjectAdding, AddressOf queryBuilderTables_DiagramObjectAdding
        RemoveHandler queryBuilderTables.DiagramObjectDeleting, AddressOf queryBuilderTables_DiagramObjectDeleting
        XrDesignMdiController1 = Nothing
        XrTabbedMdiManager1 = Nothing
        RibbonControl = Nothing
        ApplicationMenu1 = Nothing
        dtACT_COLUMNS = Nothing
        MssqlSyntaxProvider1 = Nothing
        oledbMetadataProvider1 = Nothing
        RibbonControl = Nothing
    End Sub

    ''' <summary>
    ''' Attaches the query builder, ribbon and designer events. It then calls
    ''' DesignPanel_DesignerHostLoaded once directly with a Nothing argument, so that setup also
    ''' covers the host already loaded, not only later loads. Finally it registers a
    ''' SaveCommandHandler for the active MDI design panel. Calling this method twice attaches every
    ''' handler twice, and each would then run twice per event.
    ''' </summary>
    Public Sub AddHandlers()
        AddHandler SyntaxEditorControl1.ModifiedChanged, AddressOf SyntaxEditorControl1_ModifiedChanged
        AddHandler QueryBuilder1.LinkCreating, AddressOf queryBuilder1_LinkCreating
        AddHandler QueryBuilder1.DiagramObjectAdding, AddressOf queryBuilder1_DiagramObjectAdding
        AddHandler QueryBuilder1.DatasourceFieldAdding, AddressOf queryBuilder1_DatasourceFieldAdding
        AddHandler QueryBuilder1.DatasourceFieldAdded, AddressOf queryBuilder1_DatasourceFieldAdded
        AddHandler QueryBuilder1.MetadataContainer.ObjectMetadataLoaded, AddressOf qbMetadataLoaded
        AddHandler QueryBuilder1.Load, AddressOf queryBuilder1_Load
        AddHandler queryBuilderTables.LinkCreating, AddressOf queryBuilderTables_LinkCreating
        AddHandler queryBuilderTables.DiagramObjectAdding, AddressOf queryBuilderTables_DiagramObjectAdding
        AddHandler queryBuilderTables.DiagramObjectDeleting, AddressOf queryBuilderTables_DiagramObjectDeleting
        AddHandler queryBuilderTables.DatasourceFieldAdding, AddressOf queryBuilderTables_DatasourceFieldAdding
        AddHandler queryBuilderTables.ValidateContextMenu, AddressOf queryBuilderTables_ValidateContextMenu
        AddHandler RibbonControl.SelectedPageChanging, AddressOf RibbonControl_SelectedPageChanging
        AddHandler DesignPanel.DesignerHostLoaded, AddressOf DesignPanel_DesignerHostLoaded
        DesignPanel_DesignerHostLoaded(DesignPanel, Nothing)
        DesignPanel.AddCommandHandler(New SaveCommandHandler(XrDesignMdiController1.ActiveDesignPanel, Nothing, Nothing))
    End Sub
#End Region

    ''' <summary>
    ''' Rebuilds the data set behind the designer's field list. DataSet components already in the
    ''' designer container are removed, and a fresh data set is fetched. Calculated fields are added
    ''' to it as plain columns, then it is put back in the container and announced through
    ''' IComponentChangeService. ReportState is captured first and restored last, so this refresh
    ''' alone neither marks the report changed nor saved.
    ''' </summary>
    Sub RefreshFieldList(ByVal ShowDisplayNames As Boolean)
        Try
            Dim currentReportState As ReportState = DesignPanel.ReportState
            Dim designerHost As IDesignerHost = TryCast(DesignPanel.GetService(GetType(IDesignerHost)), IDesignerHost)
            ' The test uses GetType Is, so only components whose exact type is DataSet are
            ' removed. Subclasses such as typed data sets stay in the container.
            For Each component As IComponent In designerHost.Container.Components
                If component.GetType() Is GetType(DataSet) Then
                    DevExpress.XtraReports.Design.DesignTool.RemoveFromContainer(designerHost, component)
                End If
            Next component
            Dim Data As New DataSet
            Data = GetDataSet(Report.CurrentConnectionString, Report.CurrentDatabase, Report.ReportDataSet, Report.QueryString, Report.QueryTableName, True)

            For Each cf As CalculatedField In Report.CalculatedFields
                Dim sTable As String = String.Empty

                ' A DataMember may be a dotted path, and only the text after the last dot names
                ' the table. For example, "Orders.OrderLines" has its last dot at index 6, so
                ' Substring(7) gives "OrderLines". A DataMember with no dot is used as it stands.
                If cf.DataMember.Contains(".") Then
                    sTable = cf.DataMember.Substring(cf.DataMember.LastIndexOf(".") + 1)
                Else
                    sTable = cf.DataMember
                End If

                ' A field whose table is not in the fetched data set is skipped. A column already
                ' present under the field's name is not added again, and a new column gets the
                ' default String type.
                If Data.Tables(sTable) IsNot Nothing Then
                    If Data.Tables(sTable).Columns(cf.Name) Is Nothing Then
                        Data.Tables(sTable).Columns.Add(cf.Name)
                    End If
                End If

            Next
            DevExpress.XtraReports.Design.DesignTool.AddToContainer(designerHost, Data)

            Dim designDockPanel As DevExpress.XtraReports.UserDesigner.XRDesignFieldList
            ' The field list control is reached as the first child of the first child of the
            ' FieldList dock panel. If either Controls collection is empty, the indexer throws and
            ' the Catch below logs it.
            designDockPanel = XrDesignDockManager1.Item(DesignDockPanelType.FieldList).Controls(0).Controls(0)
            designDockPanel.SortOrder = System.Windows.Forms.SortOrder.Ascending
            FieldListDockPanel1.ShowNodeToolTips = True
            FieldListDockPanel1.ShowParametersNode = False
            FieldListDockPanel1.ExpandAll()
            FieldListDockPanel1.UpdateDataSource(designerHost)

            Dim changeService As IComponentChangeService = TryCast(DesignPanel.GetService(GetType(IComponentChangeService)), IComponentChangeService)
            ' Reporting the data set as changed lets designer services that track component
            ' changes pick up the new columns.
            changeService.OnComponentChanged(Data, Nothing, Nothing, Nothing)
            DesignPanel.ReportState = currentReportState

        Catch oledbex As System.Data.OleDb.OleDbException

            Dim frmError As New frmErrorACTOLEDB(oledbex, Report.QueryString)
            If frmError.ShowDialog(FindForm()) = Windows.Forms.DialogResult.Yes Then
                Call SendEmailviaOutLookSQL(oledbex, Report.QueryString)
            End If
        Catch ex As Exception
            Call Write(ex, "RefreshFieldList")
        End Try
    End Sub

#End Region

#Region "Dashboard"

    ''' <summary>
    ''' Fills the Dashboard tab's grid with live data for the current report, titled with the
    ''' report's file name. A result with one table is bound directly; with several tables, the
    ''' whole DataSet is bound and RetrieveStructure(True) builds the hierarchy. Image columns are
    ''' then shrunk to 18 by 18 pixels. Finally, captions are reset to the data member for columns
    ''' that dtACT_COLUMNS lists under any table in the query builder's metadata.
    ''' </summary>
    Private Sub PopulateDashboard()
        Try

            XtraTabPageDashboard.Text = JustFileNameNoExt(Report.ReportPath)
            GridEXDashboard.DataSource = Nothing
            GridEXDashboard.RootTable = Nothing
            Dim data As New DataSet
            ' Lets pending window messages, such as repaints of the cleared grid, be processed
            ' before the data is fetched.
            Application.DoEvents()
            data = GetDataSet(Report.CurrentConnectionString, Report.CurrentDatabase, Report.ReportDataSet, Report.QueryString, Report.QueryTableName, False)
            If data.Tables.Count = 1 Then
                GridEXDashboard.DataSource = data.Tables(0)
                GridEXDashboard.RetrieveStructure()

            Else
                GridEXDashboard.DataSource = data
                GridEXDashboard.RetrieveStructure(True)
            End If
            For Each Col As Janus.Windows.GridEX.GridEXColumn In GridEXDashboard.RootTable.Columns
                If Col.ColumnType = ColumnType.Image Then
                    Col.BoundImageSize = New Size(18, 18)
                End If
            Next
            If GridEXDashboard.RootTable.ChildTables.Count <> 0 Then
                ' Only the first child table is checked, so further child tables keep their
                ' default image size.
                For Each Col As Janus.Windows.GridEX.GridEXColumn In GridEXDashboard.RootTable.ChildTables(0).Columns
                    If Col.ColumnType = ColumnType.Image Then
                        Col.BoundImageSize = New Size(18, 18)
                    End If
                Next
            End If


            For idx As Integer = 0 To QueryBuilder1.MetadataContainer.Count - 1
                Dim md As MetadataObject = QueryBuilder1.MetadataContainer.Item(idx)
                If TypeOf md Is MetadataTable Then
                    For Each jcol As Janus.Windows.GridEX.GridEXColumn In GridEXDashboard.RootTable.Columns
                        Dim found() As DataRow = Nothing
                        ' Single quotes in the caption and table name are doubled so they stay
                        ' inside the filter's string literals. For example, a caption of O'Brien
                        ' becomes 'O''Brien'. The lookup tries the caption first and falls back to
                        ' DataMember below only when nothing matched.
                        found = dtACT_COLUMNS.Select("(FUNCTIONCOLUMN = '" & Replace(jcol.Caption, "'", "''") & "') AND (PROVIDER_VIEWNAME = '" & Replace(md.NameStrNotQuoted, "'", "''") & "')")

                        If found.Length = 0 Then
                            found = dtACT_COLUMNS.Select("(FUNCTIONCOLUMN = '" & Replace(jcol.DataMember, "'", "''") & "') AND (PROVIDER_VIEWNAME = '" & Replace(md.NameStrNotQuoted, "'", "''") & "')")
                        End If
                        If found.Length > 0 Then
                            ' A match means the column is listed for that table, so its caption is
                            ' set back to the raw DataMember.
                            jcol.Caption = jcol.DataMember
                        End If
                    Next
                End If
            Next

            ' Automatic resizing is turned off, and the checkbox then decides whether
            ' AutoSizeColumns fits the columns to their content once.
            GridEXDashboard.ColumnAutoResize = False
            If chkAutoReziseColumnsDashboard.Checked Then
                GridEXDashboard.AutoSizeColumns()
            End If
            ' Expands the grid's hierarchy, so child rows from a multi-table result are visible
            ' without clicking.
            GridEXDashboard.ExpandRecords()
        Catch ex As Exception
            Call Write(ex, "PopulateDashboard")
        End Try
    End Sub

#End Region
#Region "Data View"
    Private Sub QueryBuilder1_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles QueryBuilder1.SizeChanged
        Try
        Catch ex As Exception
            Call Write(ex, "QueryBuilder1_SizeChanged:Save")
        End Try
    End Sub
    Private Sub uiBtnDatasetCustomize_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' frmDataset is shown modelessly for the current Report, so this method returns at
            ' once without waiting for it to close.
            Dim frmDataset As New frmDataset(Report)
            frmDataset.Show()
        Catch ex As Exception
            Call Write(ex, "uiBtnDatasetCustomize_Click:Save")
        End Try
    End Sub

#End Region

#Region "Menu"
    Private Sub chkAutoReziseColumnsDashboard_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAutoReziseColumnsDashboard.CheckedChanged
        ' Toggling the checkbox reloads the whole dashboard, including a new data fetch, not just
        ' the column widths.
        PopulateDashboard()
    End Sub
    Private Sub bar_SaveReport_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnu_SaveReport.ItemClick
        ' UpdateReport runs first so the builder's current SQL and layout are in Report before
        ' SaveReport writes it.
        UpdateReport()
        SaveReport()
    End Sub
    ''' <summary>
    ''' RunReport is given Report.ReportPath, not the designer's report object. Unsaved edits are
    ''' therefore written first only when the user answers Yes; No runs without saving, and Cancel
    ''' stops without running. The default button is No.
    ''' </summary>
    Private Sub mnu_ReportRun_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnu_RunReport.ItemClick
        Try
            UpdateReport()

            ' UpdateReport may itself have set ReportState to Changed when a builder's SQL or
            ' layout differs, so this test also covers query edits made outside the design
            ' surface.
            If (DesignPanel.ReportState = ReportState.Changed) Then

                Select Case MessageBox.Show("Save changes to the report before running?", "Impact Report Designer", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)

                    Case System.Windows.Forms.DialogResult.Yes
                        SaveReport()

                    Case System.Windows.Forms.DialogResult.No

                    Case System.Windows.Forms.DialogResult.Cancel
                        Return
                End Select

            End If
            Cursor.Current = Cursors.WaitCursor

            Call RunReport(Report.CurrentConnectionString, Report.CurrentDatabase, Report.ReportPath, CurrentUserSecurityRole, ProductMode, Me)


        Catch ex As Exception
            Call Write(ex, "mnu_ReportRun_ItemClick")
        End Try
    End Sub


    Private Sub mnu_Scripts_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnu_Scripts.ItemClick
        ' The Scripts and Designer items are always set opposite, so only the tab not currently
        ' shown is offered.
        DesignPanel.ExecCommand(ReportCommand.ShowScriptsTab)
        mnu_Scripts.Enabled = False
        mnu_Designer.Enabled = True
    End Sub
    Private Sub mnu_Designer_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnu_Designer.ItemClick
        DesignPanel.ExecCommand(ReportCommand.ShowDesignerTab)
        mnu_Scripts.Enabled = True
        mnu_Designer.Enabled = False
    End Sub
    Private Sub mnu_CalculatedFields_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnu_CalculatedFields.ItemClick
        ' Opens the designer's CalculatedFields collection editor on Report, then rebuilds the
        ' field list so new or renamed fields show as columns. DirectCast throws if the service is
        ' not found, and the Catch logs it.
        Try
            Dim designService As IDesignerHost
            designService = DirectCast(DesignPanel.GetService(GetType(System.ComponentModel.Design.IDesignerHost)), IDesignerHost)
            DevExpress.Utils.Design.EditorContextHelper.EditValue(designService.GetDesigner(Report), Report, "CalculatedFields")
            RefreshFieldList(True)
        Catch ex As Exception
            Call Write(ex, "mnu_CalculatedFields_ItemClick:Save")
        End Try
    End Sub
#End Region

#Region "Report Designer"

    ''' <summary>
    ''' Copies the state of the query builder in use into Report. When ReportDataSet is empty,
    ''' QueryBuilder1's SQL and layout are stored. Otherwise queryBuilderTables' layout is stored
    ''' and QueryString is emptied. ReportState becomes Changed only when a stored value differs, so
    ''' repeated calls on page switches leave an unchanged report unmarked.
    ''' </summary>
    Public Sub UpdateReport()
        Try

            UpdateQueryUI()
            UpdateTableUI()

            If Report.ReportDataSet = String.Empty Then
                If Report.QueryString <> QueryBuilder1.SQL Then
                    Report.QueryString = QueryBuilder1.SQL
                    DesignPanel.ReportState = ReportState.Changed
                End If
                If Report.QueryLayout <> QueryBuilder1.LayoutSQL.ToString() Then
                    Report.QueryLayout = QueryBuilder1.LayoutSQL.ToString
                    DesignPanel.ReportState = ReportState.Changed
                End If
            Else
                'Clear out the SQL
                If Report.QueryLayout <> queryBuilderTables.LayoutSQL.ToString() Then
                    Report.QueryLayout = queryBuilderTables.LayoutSQL.ToString
                    DesignPanel.ReportState = ReportState.Changed
                End If
                Report.QueryString = String.Empty
            End If


        Catch ex As Exception
            Call Write(ex, "UpdateReport")
        End Try

    End Sub
    ''' <summary>
    ''' Rebuilds the field list, then writes the layout to Report.ReportPath; FileMode.Create
    ''' replaces any existing file. ReportState becomes Saved only after SaveLayout returns. If the
    ''' write throws, the state is left as it was and the error is logged.
    ''' </summary>
    Public Sub SaveReport()
        Try
            RefreshFieldList(False)
            Using stream As New FileStream(Report.ReportPath, FileMode.Create, FileAccess.ReadWrite, FileShare.ReadWrite)
                Report.SaveLayout(stream)
                DesignPanel.ReportState = ReportState.Saved
            End Using
        Catch ex As Exception
            Call Write(ex, "SaveReport")
        End Try
    End Sub
#End Region

#Region "Menu Preview"
#End Region

#Region "Table Contextual Menu"
#End Region

    Private Sub mnu_close_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnu_CloseReport.ItemClick
        Close()
    End Sub
    Private Sub mnu_HTMLClose_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnu_CloseHTMLView.ItemClick
        ' Returning to the Column page raises RibbonControl_SelectedPageChanging while it is
        ' attached, so data and the field list are reloaded.
        XrDesignRibbonController1.RibbonControl.SelectedPage = RibbonPageColumn
    End Sub
    Private Sub mnu_ClosePrintPreview_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnu_ClosePrivew.ItemClick
        ' Leaving print preview goes back to the Column page the same way, with the same reload
        ' through the page-changing handler.
        XrDesignRibbonController1.RibbonControl.SelectedPage = RibbonPageColumn
    End Sub
End Class
