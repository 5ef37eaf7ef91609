' Hosts a DevExpress report designer for an XtraReportACT and pairs it with two Active Query
' Builder controls: QueryBuilder1 edits a single SQL query, and queryBuilderTables builds a
' multi-table dataset. The constructor configures the field list service, docking and both query
' builders, then calls OpenReport. OpenReport chooses the Query or Tables ribbon page from the
' report's ReportDataSet, loads the ACT_COLUMNS metadata table and rebuilds the report's data
' source. After the designer host loads, a ComponentAdded handler uses ACT_COLUMNS to rebind
' fields dropped from the field list, setting format strings by data type and swapping memo fields
' into rich text controls. On closing, the user is asked to save only when the design panel
' reports changes.
Imports DevExpress.XtraReports.Parameters
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraReports.UserDesigner
Imports DevExpress.XtraReports.Design
Imports System.Drawing.Printing
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraPrinting.Control
Imports System.Drawing
Imports Gallanex.Common.Utilities
Imports DevExpress.XtraReports.UI.GroupField
Imports DevExpress.XtraReports.UI.XRConvert
Imports DevExpress.XtraReports
Imports System.Security.Permissions
Imports DevExpress.XtraReports.Design.Commands
Imports System.Windows.Forms
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports System.ComponentModel.Design
Imports Gallanex.Common.Reporting.Gallanex.ReportDesigner
Imports DevExpress.XtraReports.UserDesigner.Native

Imports System.Data
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports DevExpress.XtraPrinting.Preview
Imports DevExpress.XtraEditors.Filtering
Imports DevExpress.Data.Filtering
Imports ActiveDatabaseSoftware.ActiveQueryBuilder
Imports DevExpress.Data
Imports Janus.Windows.GridEX

Partial Public Class frmReportDesigner
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

    Friend WithEvents uiBtnFiltersDashboard As System.Windows.Forms.Button
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents uiBtnDashDesigneColumns As System.Windows.Forms.Button
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents XtraTabControlDashboard As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents XtraTabPageDashboard As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents TabControlDashboard As DevExpress.XtraPrinting.Control.PrintControl
    Friend WithEvents chkAutoReziseColumnsDashboard As System.Windows.Forms.CheckBox
    Friend WithEvents SplitContainerTableBuilder As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainerTableBuilderBottom As System.Windows.Forms.SplitContainer
    Friend WithEvents uiBtnExportXMLTables As System.Windows.Forms.Button
    Friend WithEvents uiBtnExportExcelTables As System.Windows.Forms.Button
    Friend WithEvents GridEXResultsTable As Janus.Windows.GridEX.GridEX
    Friend WithEvents mnu_CalculatedFields As DevExpress.XtraBars.BarButtonItem

    ''' <summary>
    ''' Set from Report.ReportPath each time OpenReport runs.
    ''' </summary>
    Public Property RepxFileName As String

    ''' <summary>
    ''' Casts the active design panel's report, so it throws if no panel is active or the report is
    ''' not an XtraReportACT. Inside methods with a parameter named Report, only Me.Report reaches
    ''' this property.
    ''' </summary>
    Private ReadOnly Property Report As XtraReportACT
        Get
            Return CType(XrDesignMdiController1.ActiveDesignPanel.Report, XtraReportACT)
        End Get
    End Property

    Private ReadOnly Property DesignPanel As XRDesignPanel
        Get
            Return XrDesignMdiController1.ActiveDesignPanel
        End Get
    End Property

#Region "Ribbon Tools"


    ''' <summary>
    ''' The Undo button is enabled only while the SQL editor holds unsaved edits. The constructor
    ''' resets Modified to False, so the button starts disabled.
    ''' </summary>
    Private Sub SyntaxEditorControl1_ModifiedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        mnu_QueryUndo.Enabled = SyntaxEditorControl1.Modified
    End Sub
#End Region

    Public Sub New(ByVal Report As XtraReportACT, ByVal CurrentUserSecurityRole As Data.SecurityRoles, ByVal ProductMode As GallanexEnumorators.ProductMode, ByVal ShowDesignForm As Boolean)
        InitializeComponent()
        ' Assigned before the report opens, so the field list built by OpenReport and
        ' RefreshFieldList includes the report's calculated fields.
        FieldListService.Instance = New CustomFieldListService(Report.CalculatedFields)
        Me.CurrentUserSecurityRole = CurrentUserSecurityRole
        Me.ProductMode = ProductMode
        Me.ShowDesignForm = ShowDesignForm
        XtraTabControlDashboard.Dock = System.Windows.Forms.DockStyle.Fill
        pnlContainerFillQuery.Dock = System.Windows.Forms.DockStyle.Fill
        pnlContainerFillTables.Dock = System.Windows.Forms.DockStyle.Fill
        QueryBuilder1.Tabs.TabsAppearance = System.Windows.Forms.TabAppearance.FlatButtons
        queryBuilderTables.Tabs.TabsAppearance = System.Windows.Forms.TabAppearance.FlatButtons
        ' Each setup stage has its own Try, so a failure is logged and later stages still run. The
        ' form can therefore open only partly initialized.
        Try
            XrDesignRibbonController1.RibbonControl.SelectedPage = RibbonPageColumn
            ' Shows the report's database name as the root of both metadata trees.
            QueryBuilder1.MetadataTreeOptions.TablesNodeText = Report.CurrentDatabase
            queryBuilderTables.MetadataTreeOptions.TablesNodeText = Report.CurrentDatabase
        Catch ex As Exception
            LogError.Write(ex, "FrmDesignerRibbon:SetTabPageSize")
        End Try
        Try
            ' Must come before the steps that use DesignPanel, because that property reads the
            ' active design panel, which opening the report provides.
            OpenReport(Report)
            Me.Text = "Report Designer: " & Report.DisplayName
            RibbonControl.ApplicationCaption = String.Empty
        Catch ex As Exception
            LogError.Write(ex, "FrmDesignerRibbon:OpenReport")
        End Try
        Try
            queryBuilderTables.MetadataTreeOptions.ShowSystemViews = True
            queryBuilderTables.MetadataTreeOptions.ShowUserTables = True
            queryBuilderTables.MetadataTreeOptions.TreeWidth = 300
            queryBuilderTables.LinkStyle = New LinkPainterMSSQL(queryBuilderTables)
            FillMetadataContainer_queryBuilderTables()
            ' The criteria list is hidden only for the table builder; QueryBuilder1 keeps its
            ' default.
            queryBuilderTables.CriteriaListOptions.CriteriaListVisible = False
        Catch ex As Exception
            LogError.Write(ex, "queryBuilderTables:Init")
        End Try
        Try
            RefreshFieldList(False)
            DesignPanel.Report.PrintingSystem.SetCommandVisibility(PrintingSystemCommand.DocumentMap, CommandVisibility.All)
            SyntaxEditorControl1.AddKeywordsSQL()
            QueryBuilder1.MetadataTreeOptions.ShowSystemViews = True
            QueryBuilder1.MetadataTreeOptions.ShowUserTables = True
            QueryBuilder1.MetadataTreeOptions.TreeWidth = 300
            QueryBuilder1.LinkStyle = New LinkPainterMSSQL(QueryBuilder1)
            ' Cleared after all setup so loading SQL does not leave the editor marked as modified.
            SyntaxEditorControl1.Modified = False
            AddHandlers()
        Catch ex As Exception
            LogError.Write(ex, "queryBuilder1:Init")
        End Try
        Try
            ' Runs last, after OpenReport has assigned the OLE DB connection. It has its own Try
            ' so a metadata or connection failure is logged separately.
            QueryBuilder1.RefreshMetadata()
        Catch ex As Exception
            LogError.Write(ex, "queryBuilder1:RefreshMetadata")
        End Try
    End Sub

    Private Sub Designer_Shown() Handles Me.Shown
        Try
            ' The flag is cleared before the prompt, so the wizard offer cannot appear again on
            ' this form. The default button is No.
            If ShowDesignForm Then
                ShowDesignForm = False
                If MessageBox.Show("Run the layout wizard now?" & vbCr & vbCr & "Hint: You can run the layout wizard later. To manually designer click 'No' and drag fields from the list onto your report.", "Report Designer", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                    DesignPanel.ExecCommand(ReportCommand.VerbReportWizard)
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "Designer_Shown")
        End Try
    End Sub

    Public Sub OpenReport(ByVal Report As XtraReportACT)
        Try
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            XrDesignMdiController1.OpenReport(Report)
            RepxFileName = Report.ReportPath
            ' A non-empty ReportDataSet marks a report built from a delimited list of tables, so
            ' the Tables page and queryBuilderTables are used. Otherwise the Query page shows the
            ' raw QueryString.
            If Report.ReportDataSet <> String.Empty Then
                RibbonPageTables.Visible = True
                RibbonPageQuery.Visible = False
                ' Restores the saved layout when one exists. If there is none, or restoring leaves
                ' the SQL empty, the tables are rebuilt from the dataset string.
                If Report.QueryLayout <> String.Empty Then
                    queryBuilderTables.LayoutSQL = Report.QueryLayout
                Else
                    SetQueryBuilderTables(Report.ReportDataSet)
                End If
                If queryBuilderTables.SQL = String.Empty Then
                    SetQueryBuilderTables(Report.ReportDataSet)
                End If
                Try
                    ' Me.Report here reads the active panel's report, not the Report parameter.
                    Me.usrListDataTables = New CustomControls.usrListDataTables(Me.Report.CurrentConnectionString, DesignPanel, Nothing, CType(DesignPanel.Report, XtraReportACT))
                    SplitContainerTableBuilderBottom.Panel1.Controls.Add(Me.usrListDataTables)
                    Me.usrListDataTables.BringToFront()
                Catch ex As Exception
                    LogError.Write(ex, "FrmDesignerRibbon:usrListDataTables")
                End Try
            Else
                RibbonPageTables.Visible = False
                RibbonPageQuery.Visible = True
                QueryBuilder1.SQL = Report.QueryString
                QueryBuilder1.LayoutSQL = Report.QueryLayout
            End If
            oledbMetadataProvider1.Connection = New System.Data.OleDb.OleDbConnection(Me.Report.CurrentConnectionString)
            ' ACT_COLUMNS is kept in dtACT_COLUMNS for the drop handler's field lookups, so it
            ' must load before any field is dragged.
            dtACT_COLUMNS = Data.GetDataTable(Me.Report.CurrentConnectionString, "SELECT  ACT_COLUMNS.* FROM  ACT_COLUMNS", "ACT_COLUMNS")
            ' Replaces the report's data source with a dataset built from the connection,
            ' database, table list and query.
            Me.Report.DataSource = Data.GetDataSet(Me.Report.CurrentConnectionString, Me.Report.CurrentDatabase, Me.Report.ReportDataSet, Me.Report.QueryString, Me.Report.QueryTableName, True)
        Catch ex As System.Data.OleDb.OleDbException
            Using frmError As New frmErrorACTOLEDB(ex, "SELECT  ACT_COLUMNS.* FROM  ACT_COLUMNS")
                If frmError.ShowDialog(Me.FindForm()) = System.Windows.Forms.DialogResult.Yes Then
                    Email.SendEmailviaOutLookSQL(ex, "SELECT  ACT_COLUMNS.* FROM  ACT_COLUMNS")
                End If
            End Using
        Catch ex As Exception
            LogError.Write(ex, "FrmDesignerRibbon:OpenReport")
        End Try
    End Sub

    ''' <summary>
    ''' Splits the dataset string on the first character of delimiterTable. The first entry becomes
    ''' the root table; each later entry is joined to its parent table through the parent and child
    ''' relation columns. For example, entries for Orders and then Lines add Orders and link Lines
    ''' to it. An exception logs and stops processing the remaining entries.
    ''' </summary>
    Private Sub SetQueryBuilderTables(ByVal ReportDataSet As String)
        Dim tables() As String
        Dim tableIndex As Integer, i As Integer
        Dim tableInfo As TableInfoClass
        Try
            ' CChar keeps only the first character of the delimiter string.
            tables = ReportDataSet.Split(CChar(TableInfoClass.delimiterTable))
            tableIndex = 0
            For i = 0 To tables.Length - 1
                tableInfo = New TableInfoClass(tables(i))
                If tableIndex = 0 Then
                    queryBuilderTables.ActiveSubQuery.ActiveUnionSubquery.AddObject(tableInfo.TableName)
                Else
                    AddRelationShipQueryTables(tableInfo.TableNameParent, tableInfo.RelationColumnParent, tableInfo.TableName, tableInfo.RelationColumn)
                End If
                tableIndex += 1
            Next
        Catch ex As Exception
            LogError.Write(ex, "SetQueryBuilderTables")
        End Try
    End Sub

    Private Sub Form_Closing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' A DialogResult of Yes skips the save prompt entirely. In every other case
            ' UpdateReport runs first, and then ReportState is checked.
            If Me.DialogResult <> System.Windows.Forms.DialogResult.Yes Then
                UpdateReport()
                If DesignPanel.ReportState = DevExpress.XtraReports.UserDesigner.ReportState.Changed Then
                    Dim result As System.Windows.Forms.DialogResult = System.Windows.Forms.DialogResult.None
                    result = MessageBox.Show("Save changes to the report?", My.Application.Info.ProductName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                    Select Case result
                        Case System.Windows.Forms.DialogResult.Yes
                            SaveReport()
                        Case System.Windows.Forms.DialogResult.No
                        ' Cancel keeps the form open. No closes it without saving.
                        Case System.Windows.Forms.DialogResult.Cancel
                            e.Cancel = True
                    End Select
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "FormClosing")
        End Try
    End Sub

    ''' <summary>
    ''' Saves the designer host's component change service in a field and subscribes to
    ''' ComponentAdded, which drives the field rebinding below.
    ''' </summary>
    Private Sub DesignPanel_DesignerHostLoaded(ByVal sender As Object, ByVal e As DesignerLoadedEventArgs)
        Try
            Dim host As IDesignerHost = CType(DesignPanel.GetService(GetType(IDesignerHost)), IDesignerHost)
            componentChangeService = CType(host.GetService(GetType(IComponentChangeService)), IComponentChangeService)
            AddHandler componentChangeService.ComponentAdded, AddressOf componentChangeService_ComponentAdded
        Catch ex As Exception
            LogError.Write(ex, "DesignerHostLoaded")
        End Try
    End Sub

    Private Sub componentChangeService_ComponentAdded(ByVal sender As Object, ByVal e As ComponentEventArgs)
        Dim droppedControl As XRControl, newControl As XRControl, targetControl As XRControl
        Dim bandViewInfoService As IBandViewInfoService
        Dim dataMember As String, fieldName As String
        Dim rows() As DataRow
        Dim tableName As String, viewName As String, detailDataMember As String
        Dim richText As XRRichText
        Dim newCalculatedField As CalculatedField
        Try
            If TypeOf e.Component Is XRControl Then
                droppedControl = TryCast(e.Component, XRControl)
                bandViewInfoService = TryCast(DesignPanel.GetService(GetType(IBandViewInfoService)), IBandViewInfoService)
                newControl = CType(e.Component, XRControl)
                ' The control under the mouse at the moment the component is added is treated as
                ' the drop target.
                targetControl = bandViewInfoService.GetControlByScreenPoint(System.Windows.Forms.Control.MousePosition)
                ' Only bound controls are processed, such as fields dragged from the field list.
                ' Unbound toolbox controls are left as they are.
                If droppedControl.DataBindings.Count > 0 Then
                    dataMember = droppedControl.DataBindings(0).DataMember
                    ' For "Orders.Total", viewName is "Orders" and fieldName becomes "Total". A
                    ' data member with no dot makes Substring throw, and the Catch logs it.
                    viewName = dataMember.Substring(0, dataMember.LastIndexOf("."))
                    tableName = viewName
                    ' Band checks apply only to table-based reports.
                    If Me.Report.ReportDataSet <> String.Empty Then
                        If TypeOf targetControl Is DetailReportBand Then
                            ' A drop directly onto a detail report band only shows a warning. The
                            ' binding code below still runs.
                            If Not dataMember.Contains(CType(targetControl, DetailReportBand).DataMember) Then
                                MessageBox.Show("This field was dropped onto the wrong report band. Please move this field to the appropriate band named :" & dataMember.Substring(0, dataMember.LastIndexOf(".")) & ".", "Impact Report Designer", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            End If
                        ElseIf TypeOf targetControl Is DetailBand Then
                            ' A drop onto a detail band inside a detail report band whose member
                            ' does not prefix the field switches tableName to the band's member.
                            ' For example, band member "Orders.Lines" with field "Customers.Name"
                            ' gives a binding of "Orders.Lines." plus the resolved column.
                            If TypeOf CType(targetControl, DetailBand).Parent Is DetailReportBand Then
                                detailDataMember = CType(CType(targetControl, DetailBand).Parent, DetailReportBand).DataMember
                                If Not dataMember.ToString().ToUpper().StartsWith(detailDataMember.ToUpper() & ".") Then
                                    tableName = detailDataMember
                                End If
                            End If
                        End If
                    End If
                    fieldName = dataMember.Substring(dataMember.LastIndexOf(".") + 1)
                    rows = Nothing
                    ' The lookup always uses viewName, even when tableName was replaced. Single
                    ' quotes are doubled so DataTable.Select parses names that contain
                    ' apostrophes.
                    rows = dtACT_COLUMNS.Select("(DISPLAYNAME = '" & fieldName.Replace("'", "''") & "') AND (PROVIDER_VIEWNAME = '" & viewName.Replace("'", "''") & "')")
                    ' Only the first matching row is used. Its FUNCTIONCOLUMN replaces the display
                    ' name in the binding.
                    If rows.Length > 0 Then
                        newControl.DataBindings.Clear()
                        fieldName = CStr(rows(0)("FUNCTIONCOLUMN"))
                        newControl.DataBindings.AddRange(New XRBinding() {New XRBinding("Text", Nothing, tableName & "." & fieldName)})
                        newControl.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
                        ' Types not listed keep a plain Text binding with no format string and
                        ' left alignment.
                        Select Case rows(0)("ACTDATATYPE").ToString().ToUpper()
                            Case "DATE"
                                newControl.DataBindings(0).FormatString = "{0:d}"
                            Case "DATETIME"
                                newControl.DataBindings(0).FormatString = "{0:MMMM dd, yyyy h:mm tt}"
                            Case "NUMBER"
                                ' The "#,#" pattern groups thousands, so 1234567 shows as
                                ' "1,234,567", and a value of 0 shows as an empty string.
                                newControl.DataBindings(0).FormatString = "{0:#,#}"
                            Case "CURRENCY"
                                newControl.DataBindings(0).FormatString = "{0:c}"
                                newControl.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
                            ' A memo field dropped as any non-rich-text control is replaced by an
                            ' XRRichText at the same location, bound to Rtf. The dropped component
                            ' is then disposed. An existing rich text control is simply rebound to
                            ' Rtf.
                            Case "MEMO"
                                If Not TypeOf e.Component Is XRRichText Then
                                    richText = New XRRichText()
                                    richText.LocationF = newControl.LocationF
                                    richText.DataBindings.AddRange(New XRBinding() {New XRBinding("Rtf", Nothing, tableName & "." & fieldName)})
                                    DesignTool.AddToContainer(DesignPanel, richText)
                                    e.Component.Dispose()
                                Else
                                    newControl.DataBindings.Clear()
                                    fieldName = CStr(rows(0)("FUNCTIONCOLUMN"))
                                    newControl.DataBindings.AddRange(New XRBinding() {New XRBinding("Rtf", Nothing, tableName & "." & fieldName)})
                                End If
                        End Select
                    Else
                        ' With no metadata row, the field is still rebound so that a tableName
                        ' switched to a detail band's member takes effect.
                        newControl.DataBindings.Clear()
                        newControl.DataBindings.AddRange(New XRBinding() {New XRBinding("Text", Nothing, tableName & "." & fieldName)})
                    End If
                End If
            ElseIf TypeOf e.Component Is CalculatedField Then
                newCalculatedField = TryCast(e.Component, CalculatedField)
                RefreshFieldList(True)
            End If
        Catch ex As Exception
            LogError.Write(ex, "ComponentAdded")
        End Try
    End Sub

End Class
