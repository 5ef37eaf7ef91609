' Runs a saved report layout for the user. The constructor checks the file and loads the layout,
' restores the remembered-criteria choice, rewrites the report's SQL, fills the data source and
' hosts a filter list. The ribbon's run and preview pages share one form area: switching to
' preview renders the report and hides the filter panels, and the run page reverses that.
' PrintReport is called with a mode string ("PrintDialog", "Print", "PrintPreview",
' "RememberFilters") from the menu, page-change and closing handlers. On close, the criteria
' choice is written back to preferences and the report is released.
Imports Gallanex.Common.Reporting.Gallanex.ReportDesigner
Imports Gallanex.Common.Utilities
Imports DevExpress.XtraReports.UserDesigner
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraBars.Ribbon
Imports DevExpress.XtraBars.Ribbon.ViewInfo

Imports ActiveDatabaseSoftware
Imports ActiveDatabaseSoftware.ActiveQueryBuilder
Imports System.Data.OleDb
Imports DevExpress.XtraReports
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraBars
Imports DevExpress.XtraPrinting.Preview
Imports Gallanex.Views.ReportRuntime
Imports Gallanex.Common.Reporting.CustomControls
Imports System.IO
Imports Gallanex.Common.Utilities.GallanexEnumorators


Partial Public Class frmRun
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm


#Region " Public "
    Friend WithEvents BarButtonItem3 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnu_Paramteres2 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPageGroup3 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents mnu_Parameters As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnu_Preview2 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnu_ShowQuery As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPageGroup4 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents uiPanelScriptParameters As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtScriptParameters As System.Windows.Forms.TextBox
    Friend WithEvents cboReportCriteria As System.Windows.Forms.ComboBox
    Friend WithEvents mnu_Help As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnu_helpPreview As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ribbonGallerySkins As DevExpress.XtraBars.RibbonGalleryBarItem
    Private MakePivotTableOnNextPreview As Boolean
    Friend WithEvents pnlCurrentWhereClause As System.Windows.Forms.Panel
    Friend WithEvents lnlCurrentWhereCluase As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents chkHideDetails As System.Windows.Forms.CheckBox
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    ''' <summary>
    ''' Backing field for RanFromDesigner; the setter below also changes the criteria combo, so set
    ''' the property rather than this field.
    ''' </summary>
    Private _FromDesigner As Boolean
    Public Property RanFromDesigner() As Boolean
        Get
            Return (_FromDesigner)
        End Get
        Set(ByVal value As Boolean)
            _FromDesigner = value
            ' Setting this property to True forces the criteria choice to index 1 and locks it. On close,
            ' index 1 saves "NEVER" and skips PrintReport("RememberFilters"), so a run from the
            ' designer never stores its criteria.
            If value Then
                Me.cboReportCriteria.SelectedIndex = 1
                Me.cboReportCriteria.Enabled = False
            End If

        End Set
    End Property
#End Region

#Region " Fields "

    ''' <summary>
    ''' Stays None until the constructor has finished every step, including a failed data load, and
    ''' is then set to Opened.
    ''' </summary>
    Private ReportState As ReportState = ReportState.None
    Public StartHeight As Integer = 0
    Private LastCheckedBestFit As Integer
    Public PreferencesViews As Preferences_View
    Public Report As XtraReportACT
    ''' <summary>
    ''' Set by the constructor's security check. The constructor still loads data when this is
    ''' False, so callers must test it before showing the form.
    ''' </summary>
    Public CanRun As Boolean = False
    Public PreferencesReportRuntime As Preferences_View = Nothing
    ''' <summary>
    ''' SQLString is an optional criteria clause, typically starting with WHERE. When it is empty,
    ''' the report's own last WHERE clause is removed and nothing replaces it.
    ''' </summary>
    Public Sub New(ByVal CurrentConnectionString As String, ByVal CurrentDatabase As String, ByVal RepxFileName As String, ByVal CurrentUserSecurityRole As Data.SecurityRoles, ByVal ProductMode As GallanexEnumorators.ProductMode, ByVal SQLString As String)
        MyBase.New()

        InitializeComponent()
        Me.RibbonControl1.SelectedPage = Me.RibbonPageRun
        Me.uiPanelFilterContainer.Dock = DockStyle.Fill
        Me.PrintControl1.Dock = DockStyle.Fill
        mnu_Print.Enabled = True
        ' Checked before any field is set, so a missing layout file aborts construction with
        ' nothing loaded.
        If Not IO.File.Exists(RepxFileName) Then Throw New Exception("Report file does not exists: " & RepxFileName)
        'Set public variables
        Me.RepxFileName = RepxFileName
        Me.CurrentConnectionString = CurrentConnectionString
        Me.CurrentDatabase = CurrentDatabase

        Me.DisplayFilters = Me.DisplayFilters
        Me.CurrentUserSecurityRole = CurrentUserSecurityRole
        Me.ProductMode = ProductMode

        ' Preferences are kept in a folder under the user's Documents folder, keyed by the current
        ' database and the "RuntimeReports" section. They must load before the combo is set from
        ' them just below.
        Me.PreferencesReportRuntime = New Preferences_View(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\\Gallanex Impact V5\\Gallanex.Views.ReportRuntime\", String.Empty, Me.CurrentDatabase, "RuntimeReports", False, String.Empty)
        Dim RememberReportCriteria As String = Me.PreferencesReportRuntime.GetValue("RememberReportCriteria")
        ' Only the exact stored strings "ALWAYS" (index 0) and "ASK" (index 2) are recognised; a
        ' missing value or any other text falls to index 1, which is saved back as "NEVER" on
        ' close.
        Select Case RememberReportCriteria
            Case "ALWAYS"
                Me.cboReportCriteria.SelectedIndex = 0
            Case "ASK"
                Me.cboReportCriteria.SelectedIndex = 2
            Case Else
                Me.cboReportCriteria.SelectedIndex = 1
        End Select

        Me.Text = "Report Run : " & Computer.JustFileNameNoExt(Me.RepxFileName)
        'Create a XtraReport
        Report = New XtraReportACT()
        Report.LoadLayout(Me.RepxFileName)
        'Assign RepxFileName to XtraReports RepxFileName ( used by designer)
        Report.ReportPath = RepxFileName
        Report.CurrentDatabase = CurrentDatabase
        Me.txtScriptParameters.Text = Report.ScriptParameters

        Me.ribbonGallerySkins.Visibility = DevExpress.XtraBars.BarItemVisibility.Never

        ' Compares the enum values numerically, so a report whose role is numerically above the
        ' user's is refused. Only a warning is shown here and construction goes on.
        If Report.SecurityRole > Me.CurrentUserSecurityRole Then
            MessageBox.Show("You can not run this report." & vbCr & vbCr & "You need a higher security level.", "Impact Report Designer", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            CanRun = False
        Else
            CanRun = True

            Report.CurrentConnectionString = Me.CurrentConnectionString
            If Not String.IsNullOrEmpty(SQLString) Then
                Try
                    ' The search is case-insensitive and needs a space on both sides. A WHERE
                    ' preceded by a line break or tab is not found, and SQLString is then simply
                    ' appended.
                    If Not Report.QueryString.ToUpper.IndexOf(" WHERE ") = -1 Then
                        ' Example: "SELECT a FROM t WHERE x=1" with SQLString "WHERE y=2" cuts at
                        ' index 15 and becomes "SELECT a FROM t WHERE y=2".
                        Report.QueryString = Report.QueryString.Substring(0, Report.QueryString.ToUpper.IndexOf(" WHERE ")) & " " & SQLString
                    Else
                        Report.QueryString &= " " & SQLString
                    End If
                    Me.pnlCurrentWhereClause.Visible = True
                    Me.lnlCurrentWhereCluase.Text = "Starting lookup: " & SQLString
                    ' Selecting the preview page routes through
                    ' RibbonControl_SelectedPageChanging, which calls PrintReport("PrintPreview"),
                    ' so a caller-supplied lookup opens straight into the preview.
                    RibbonControl1.SelectedPage = Me.RibbonPagePreview
                Catch ex As Exception
                    LogError.Write(ex, "frmReportDesigner:QueryStatistics")
                End Try
            Else
                Me.pnlCurrentWhereClause.Visible = False
                Me.lnlCurrentWhereCluase.Text = String.Empty
            End If
        End If

        '*************************************************************************************************
        'Clean up union sql like 'union, union all'
        '*************************************************************************************************
        'Reports gets parsed by using union all and then disposed
        'If user selects UnionCriteriaAll then all and ctiteria will be used in all sections
        '*************************************************************************************************
        If Split(Report.QueryString.ToString(), "UNION ALL ", -1, CompareMethod.Text).Length > 1 Then ' This contains a union all
            'Only done if Unionreplaceallcriteria is set to true
            If Not Report.UnionReplaceAllCriteria Then
                ' Without UnionReplaceAllCriteria only the last SELECT loses its WHERE. Example:
                ' "SELECT a FROM t WHERE x=1 UNION ALL SELECT a FROM u WHERE y=2" becomes "SELECT
                ' a FROM t WHERE x=1 UNION ALL SELECT a FROM u".
                If Not Report.QueryString.ToUpper.LastIndexOf(" WHERE ") = -1 Then
                    Report.QueryString = Report.QueryString.Substring(0, Report.QueryString.ToUpper.LastIndexOf(" WHERE ")).Trim()
                End If
            Else
                ' The split ignores case, so the rebuilt query keeps its original case, string
                ' literals included. Each SELECT is cut at its first " WHERE ".
                ' SELECTs without one are kept whole.
                Dim str() As String = Split(Report.QueryString.ToString, "UNION ALL ", -1, CompareMethod.Text)
                For i As Integer = 0 To str.Length - 1
                    If Not str(i).ToUpper.IndexOf(" WHERE ") = -1 Then
                        str(i) = str(i).Substring(0, str(i).ToUpper.IndexOf(" WHERE ")).Trim()
                    Else
                        ' Not found
                    End If

                Next
                Dim str1 As String = String.Empty
                For i As Integer = 0 To str.Length - 1
                    ' Rejoins the pieces with the separator only between them. With criteria
                    ' replacement on, the example above becomes "SELECT a FROM t UNION ALL SELECT
                    ' a FROM u".
                    str1 = str1 + IIf(str1 = String.Empty, String.Empty, " UNION ALL ") + str(i)
                Next i
                Report.QueryString = str1
            End If
        ElseIf Split(Report.QueryString.ToString(), "UNION ", -1, CompareMethod.Text).Length > 1 Then
            ' This branch is reached only when "UNION ALL " is absent. In both union branches
            ' SQLString is not appended, so a starting lookup reaches the query only through the
            ' earlier step.
            If Not Report.UnionReplaceAllCriteria Then
                If Not Report.QueryString.ToUpper.LastIndexOf(" WHERE ") = -1 Then
                    Report.QueryString = Report.QueryString.Substring(0, Report.QueryString.ToUpper.LastIndexOf(" WHERE ")).Trim()
                End If
            Else
                Dim str() As String = Split(Report.QueryString.ToString, "UNION ", -1, CompareMethod.Text)
                For i As Integer = 0 To str.Length - 1
                    If Not str(i).ToUpper.IndexOf(" WHERE ") = -1 Then
                        str(i) = str(i).Substring(0, str(i).ToUpper.IndexOf(" WHERE ")).Trim()
                    Else
                        ' Not found
                    End If

                Next
                Dim str1 As String = String.Empty
                For i As Integer = 0 To str.Length - 1
                    str1 = str1 + IIf(str1 = String.Empty, String.Empty, " UNION ") + str(i)
                Next i
                Report.QueryString = str1
            End If
        Else
            ' Repeats the WHERE replacement on the already-adjusted query. When SQLString starts
            ' with WHERE the result is unchanged: the example above still cuts at 15 and yields
            ' "SELECT a FROM t WHERE y=2".
            If Not Report.QueryString.ToUpper.LastIndexOf(" WHERE ") = -1 Then
                Report.QueryString = Report.QueryString.Substring(0, Report.QueryString.ToUpper.LastIndexOf(" WHERE ")) & " " & SQLString
            Else
                Report.QueryString &= " " & SQLString
            End If
        End If

        'Trim whitespaces in query
        Report.QueryString = Report.QueryString.Trim
        Try
            ' A failure here leaves DataSource unassigned, and the constructor continues to build
            ' the filter list around an empty report.
            Report.DataSource = Data.GetDataSet(Me.CurrentConnectionString, Me.CurrentDatabase, Report.ReportDataSet, Report.QueryString, Report.QueryTableName, True, False)
        Catch ex As Exception
            ' A missing-table error is matched by its message text, so the user gets setup
            ' guidance instead of the detailed error form.
            If ex.Message.ToString.Contains("table does not exist or has no fields.") Then
                Dim msgA As String = "Cannot run the report at this time."
                msgA &= vbCr & vbCr & "REASON: " & ex.Message
                msgA &= vbCr & vbCr & "SOLUTION: Add the table template using Impact Suite or Impact Custom Tables Plus"
                MessageBox.Show(msgA, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                Dim MyfrmError As New frmErrorACTOLEDB(ex, Report.QueryString, Me.CurrentDatabase)
                ' The error is emailed only when the user answers Yes and the exception is an
                ' OleDbException, because the sender needs the OLE DB error details.
                If MyfrmError.ShowDialog() = Windows.Forms.DialogResult.Yes AndAlso TypeOf ex Is OleDbException Then
                    Email.SendEmailviaOutLookSQL(CType(ex, OleDbException), Report.QueryString)
                End If
            End If
        End Try
        Try
            Dim syntaxprovider As New MSSQLSyntaxProvider
            Dim qbuider As New QueryBuilder()
            qbuider.SyntaxProvider = New MSSQLSyntaxProvider
            ' Parses the final query with the MS SQL syntax provider to get the statistics the
            ' filter list needs. A parse failure is only logged, and the list then receives
            ' whatever QueryStatistics already held.
            qbuider.SQL = Report.QueryString
            QueryStatistics = qbuider.QueryStatistics
        Catch ex As Exception
            LogError.Write(ex, "frmReportDesigner:QueryStatistics")
        End Try


        Dim lsb As New usrListDataTables(Me.CurrentConnectionString, Nothing, Me, Report, Me.QueryStatistics)
        Me.uiPanelFilterContainer.Controls.Add(lsb)
        lsb.BringToFront()
        ' Runs after the new list is added, so it is refreshed here along with any other list in
        ' the container bound to the same report path.
        For Each ctrl As Control In uiPanelFilterContainer.Controls
            If TypeOf (ctrl) Is usrListDataTables Then
                If CType(ctrl, usrListDataTables).Report.ReportPath = Report.ReportPath Then
                    CType(ctrl, usrListDataTables).UpdateFilters()
                End If
            Else

            End If
        Next
        ReportState = ReportState.Opened

    End Sub
    ''' <summary>
    ''' Runs on every close, including the ribbon Close button. Index 0 or 2 saves "ALWAYS" or "ASK"
    ''' and asks PrintReport to store the filters, while index 1 saves "NEVER" and stores nothing.
    ''' </summary>
    Private Sub me_FormClosing() Handles Me.FormClosing
        Try
            'Save all data
            Dim RememberReportCriteria As String = Me.PreferencesReportRuntime.GetValue("RememberReportCriteria")
            Select Case Me.cboReportCriteria.SelectedIndex
                Case 0
                    Me.PreferencesReportRuntime.SetValue("RememberReportCriteria", "ALWAYS")
                    Me.PrintReport("RememberFilters")
                Case 2
                    Me.PreferencesReportRuntime.SetValue("RememberReportCriteria", "ASK")
                    Me.PrintReport("RememberFilters")
                Case Else ' Case 1
                    Me.PreferencesReportRuntime.SetValue("RememberReportCriteria", "NEVER")
            End Select

            ' Detaches the data set from the report before dropping the reference. Report is
            ' Nothing after this, so nothing may use it once the form is closing.
            If Not Report Is Nothing Then
                Report.DataSource = Nothing
                Report = Nothing
            End If
        Catch ex As Exception
            LogError.Write(ex, "PrintPreviewBarItem25_ItemClick")
        End Try

    End Sub
#End Region

#Region " Toolbar & Menu Options "
    ''' <summary>
    ''' Close raises FormClosing, where the criteria choice and filters are saved.
    ''' </summary>
    Private Sub PrintPreviewBarItem25_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnu_Close.ItemClick
        Try
            Me.Close()
        Catch ex As Exception
            LogError.Write(ex, "PrintPreviewBarItem25_ItemClick")
        End Try
    End Sub
    Private Sub mnu_Help_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnu_Help.ItemClick
        System.Diagnostics.Process.Start("http://help.example/HelpConsole2014/Impact/default.aspx?pageid=report_criteria")
    End Sub
    Private Sub mnu_helpPreview_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnu_helpPreview.ItemClick
        System.Diagnostics.Process.Start("http://help.example/HelpConsole2014/Impact/default.aspx?pageid=report_criteria")
    End Sub
    ''' <summary>
    ''' This handler selects the run page
    ''' </summary>
    ''' <param name="sender">NOT USED</param>
    ''' <param name="e">NOT USED</param>
    ''' <remarks></remarks>
    Private Sub mnu_Paramteres_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnu_Paramteres2.ItemClick
        ' Switching to the run page makes the page-change handler show the filter and script
        ' panels and hide the preview.
        Me.PrintRibbonController1.RibbonControl.SelectedPage = Me.RibbonPageRun
    End Sub
    ''' <summary>
    ''' Closes print preview and displays the run page
    ''' </summary>
    ''' <param name="sender">NOT USED</param>
    ''' <param name="e">NOT USED</param>
    ''' <remarks></remarks>
    Private Sub mnu_ClosePreview_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnu_ClosePreview.ItemClick
        Me.PrintRibbonController1.RibbonControl.SelectedPage = Me.RibbonPageRun
    End Sub
    ''' <summary>
    ''' Handles three ribbon items and dispatches on the item's Name, so renaming an item in the
    ''' designer silently drops its case. Preview does not print directly; it selects the preview
    ''' page, whose page-change handler renders it.
    ''' </summary>
    Private Sub BarButtonItem2_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnu_Print.ItemClick, mnu_QuickPrint.ItemClick, mnu_Preview.ItemClick
        Try
            ' Validating first commits any value still being edited in a filter control before the
            ' report reads the criteria.
            Me.Validate()
            Me.ValidateChildren()
            Select Case e.Item.Name
                Case "mnu_AutoRun"
                    Me.PrintReport("AUTORUN")
                Case "mnu_Print"
                    Me.PrintReport("PrintDialog")
                Case "mnu_QuickPrint"
                    Me.PrintReport("Print")
                Case "mnu_Preview"
                    Me.PrintRibbonController1.RibbonControl.SelectedPage = Me.RibbonPagePreview
            End Select
        Catch ex As Exception
            LogError.Write(ex, "ItemClick")
        End Try
    End Sub

    Private Sub printingSystem_StartPrint(ByVal sender As Object, ByVal e As PrintDocumentEventArgs)
        Try

        Catch ex As Exception
            LogError.Write(ex, "printingSystem_StartPrint")
            Exit Sub
        End Try
    End Sub


    ''' <summary>
    ''' As the user changes the page display either the preview options or the run options page
    ''' </summary>
    ''' <param name="sender">NOT USED</param>
    ''' <param name="e">NOT USED</param>
    ''' <remarks></remarks>
    Private Sub RibbonControl_SelectedPageChanging(ByVal sender As Object, ByVal e As DevExpress.XtraBars.Ribbon.RibbonPageChangingEventArgs) Handles RibbonControl1.SelectedPageChanging
        Try
            If Not e.Page Is Nothing Then
                ' Names are compared in upper case, so only these two pages change the layout and
                ' any other page leaves the panels as they are.
                Select Case e.Page.Name.ToUpper
                    Case "RibbonPageRun".ToUpper
                        Me.uiPanelFilterContainer.Visible = True
                        Me.uiPanelScriptParameters.Visible = True
                        Me.PrintControl1.Visible = False
                        Me.RibbonStatusBar1.Visible = False
                    Case "RibbonPagePreview".ToUpper
                        ' Called before the panels are swapped, so the preview is built with the
                        ' current criteria while the filter panels are still visible.
                        PrintReport("PrintPreview")
                        Me.uiPanelFilterContainer.Visible = False
                        Me.uiPanelScriptParameters.Visible = False
                        Me.PrintControl1.Visible = True
                        Me.RibbonStatusBar1.Visible = True
                End Select
            End If
        Catch ex As Exception
            LogError.Write(ex, "RibbonControl_SelectedPageChanging")
        End Try
    End Sub

#End Region

End Class
