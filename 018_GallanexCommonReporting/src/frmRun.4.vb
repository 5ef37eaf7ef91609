' Runs a saved report layout file interactively. The constructor loads the layout, checks the
' user's security role, rewrites the report's SQL so a caller-supplied criteria string takes the
' place of its WHERE clause, fills the data source and builds a criteria control in the filter
' panel. Menu clicks and ribbon page changes go through PrintReport, which loads a fresh copy of
' the layout from disk, copies the live query, filter and script parameters onto it, and then
' prints it, previews it or only saves it. The remember-criteria combo box ties the two ends
' together: its index is seeded from a stored preference, decides in PrintReport whether the
' layout file is overwritten, and is stored again when the form closes.
Imports System.IO
Imports DevExpress.XtraPrinting

Partial Public Class frmRun
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm
    ''' <summary>
    ''' Starts as None and is changed only at the end of the constructor, after the criteria control
    ''' has been built and the report options shown.
    ''' </summary>
    Friend ReportState As DevExpress.XtraReports.UserDesigner.ReportState = DevExpress.XtraReports.UserDesigner.ReportState.None
    Private StartHeight As Integer = 0
    ''' <summary>
    ''' Stays False when the security check in the constructor fails. The constructor still
    ''' completes in that case, so callers must read this flag after construction to decide whether
    ''' to show the form.
    ''' </summary>
    Friend CanRun As Boolean = False

    ''' <summary>
    ''' SQLString is criteria text, normally starting with WHERE, that takes the place of the
    ''' report's own criteria. RepxFileName must point to an existing layout file.
    ''' </summary>
    Public Sub New(ByVal CurrentConnectionString As String, ByVal CurrentDatabase As String, ByVal RepxFileName As String, ByVal CurrentUserSecurityRole As Data.SecurityRoles, ByVal CurrentUserSecurityRoleCriteria As Data.SecurityRoles, ByVal ProductMode As Utilities.GallanexEnumorators.ProductMode, ByVal SQLString As String)

        ' Runs before InitializeComponent so it completes before any designer-created control
        ' exists.
        DevExpressBootstrap.Init()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        RibbonControl1.SelectedPage = RibbonPageRun
        uiPanelFilterContainer.Dock = DockStyle.Fill
        PrintControl1.Dock = DockStyle.Fill
        mnu_Print.Enabled = True

        ' Throws before any field is set, so a missing file leaves no half-configured form behind.
        If File.Exists(RepxFileName) = False Then Throw New Exception("Report file does not exists: " & RepxFileName)
        Me.RepxFileName = RepxFileName
        Me.CurrentConnectionString = CurrentConnectionString
        Me.CurrentDatabase = CurrentDatabase

        Me.DisplayFilters = DisplayFilters
        Me.CurrentUserSecurityRole = CurrentUserSecurityRole
        Me.CurrentUserSecurityRoleCriteria = CurrentUserSecurityRoleCriteria
        Me.ProductMode = ProductMode

        ' Runtime preferences are kept per database under the "RuntimeReports" section. The same
        ' object is written back in me_FormClosing.
        PreferencesReportRuntime = New Preferences_View(Utilities.GallanexEnumorators.GetPreferencePath & "\" & Utilities.GallanexEnumorators.GallanexSupportFolder & "\Gallanex.Views.ReportRuntime\", String.Empty, Me.CurrentDatabase, "RuntimeReports", False, String.Empty)
        ' Maps the stored text to a combo index: "ALWAYS" gives 0, "ASK" gives 2, and anything
        ' else, including a missing value, gives 1 (never). me_FormClosing and PrintReport use the
        ' same index mapping, so reordering the combo items would break all three.
        Select Case PreferencesReportRuntime.GetValue("RememberReportCriteria")
            Case "ALWAYS"
                Me.cboReportCriteria.SelectedIndex = 0
            Case "ASK"
                Me.cboReportCriteria.SelectedIndex = 2
            Case Else
                Me.cboReportCriteria.SelectedIndex = 1
        End Select

        Me.Text = "Report Run : " & Utilities.Computer.JustFileNameNoExt(Me.RepxFileName)
        ' This field is the live report that the criteria control receives and PrintReport reads.
        ' It must stay set until the form closes.
        Me.Report = New Reporting.Gallanex.ReportDesigner.XtraReportACT
        Report.LoadLayout(Me.RepxFileName)
        Report.ReportPath = RepxFileName
        Report.CurrentDatabase = CurrentDatabase
        txtScriptParameters.Text = Report.ScriptParameters

        ribbonGallerySkins.Visibility = DevExpress.XtraBars.BarItemVisibility.Never

        ' Security roles are compared as ordered values. Only the message and CanRun reflect a
        ' failed check; the query rewriting and data loading below still run.
        If Me.Report.SecurityRole > Me.CurrentUserSecurityRole Then
            System.Windows.Forms.MessageBox.Show("You can not run this report." & vbCr & vbCr & "You need a higher security level.", "Impact Report Designer", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            Me.CanRun = False
        Else
            Me.CanRun = True

            Me.Report.CurrentConnectionString = Me.CurrentConnectionString

            If String.IsNullOrEmpty(SQLString) Then
                pnlCurrentWhereClause.Visible = False
                lblCurrentWhereClause.Text = String.Empty
            Else

                Try

                    ' The search uses an uppercase copy but cuts the original string at the same
                    ' index, from the first " WHERE " onward. For example, "SELECT * FROM T WHERE
                    ' A=1 ORDER BY C" with SQLString "WHERE B=2" becomes "SELECT * FROM T WHERE
                    ' B=2", and the ORDER BY is dropped as well.
                    If Me.Report.QueryString.ToUpper.IndexOf(" WHERE ") <> -1 Then
                        Me.Report.QueryString = Me.Report.QueryString.Substring(0, Me.Report.QueryString.ToUpper.IndexOf(" WHERE ")) & " " & SQLString
                    Else
                        Me.Report.QueryString = Me.Report.QueryString & " " & SQLString
                    End If

                    pnlCurrentWhereClause.Visible = True
                    lblCurrentWhereClause.Text = "Starting lookup: " & SQLString

                    ' Opens the form on the preview page when a starting lookup is given.
                    Me.RibbonControl1.SelectedPage = Me.RibbonPagePreview

                Catch ex As Exception
                    Utilities.LogError.Write(ex, "frmReportDesigner:QueryStatistics")
                End Try
            End If
        End If

        ' A locked report keeps whatever criteria it has at this point and disables or hides every
        ' control that could change them.
        If Me.Report.LockCriteria = True Then
            pnlCurrentWhereClause.Visible = True
            lblCurrentWhereClause.Text = "Report Parameters are locked"
            Label3.Text = "The report criteria has been locked. Please change the report's LockCriteria property to false to allow end users to alter the report criteria."
            Me.Panel1.Visible = False
            Me.cboReportCriteria.Visible = False
            uiPanelFilterContainer.Enabled = False
            uiPanelScriptParameters.Visible = False
            pnlCurrentWhereClause.Dock = DockStyle.Top
        Else

            ' UNION ALL is tested first because splitting on "UNION " would also match "UNION ALL
            ' ". Split with CompareMethod.Text ignores case. In both union branches, existing
            ' criteria are removed but SQLString is not appended.
            If Split(Report.QueryString.ToString, "UNION ALL ", , CompareMethod.Text).Length > 1 Then
                ' Without replace-all, only the last " WHERE " and everything after it are cut.
                ' "SELECT a FROM X WHERE p UNION ALL SELECT a FROM Y WHERE q" becomes "SELECT a
                ' FROM X WHERE p UNION ALL SELECT a FROM Y".
                If Me.Report.UnionReplaceAllCriteria = False Then
                    If Me.Report.QueryString.ToUpper.LastIndexOf(" WHERE ") <> -1 Then
                        Me.Report.QueryString = Me.Report.QueryString.Substring(0, Me.Report.QueryString.ToUpper.LastIndexOf(" WHERE ")).Trim
                    End If
                Else
                    ' With replace-all, every SELECT part loses its first WHERE and everything
                    ' after it. The parts are then rejoined with " UNION ALL ", which puts back
                    ' the spaces removed by Trim.
                    Dim StatementArray() As String = Split(Report.QueryString.ToString, "UNION ALL ", , CompareMethod.Text)
                    For Index As Integer = 0 To StatementArray.Length - 1
                        If StatementArray(Index).ToUpper.IndexOf(" WHERE ") <> -1 Then
                            StatementArray(Index) = StatementArray(Index).Substring(0, StatementArray(Index).ToUpper.IndexOf(" WHERE ")).Trim
                        Else

                        End If
                    Next
                    Dim NewStatement As String = String.Empty
                    For Index As Integer = 0 To StatementArray.Length - 1
                        ' No separator goes before the first part, because NewStatement is still
                        ' empty at that point.
                        NewStatement += IIf(NewStatement = String.Empty, "", " UNION ALL ") + StatementArray(Index)
                    Next
                    Me.Report.QueryString = NewStatement
                End If

            ElseIf Split(Report.QueryString.ToString, "UNION ", , CompareMethod.Text).Length > 1 Then
                If Me.Report.UnionReplaceAllCriteria = False Then
                    If Me.Report.QueryString.ToUpper.LastIndexOf(" WHERE ") <> -1 Then
                        Me.Report.QueryString = Me.Report.QueryString.Substring(0, Me.Report.QueryString.ToUpper.LastIndexOf(" WHERE ")).Trim
                    End If
                Else
                    ' Same handling as the UNION ALL branch, but parts are split on and rejoined
                    ' with "UNION ".
                    Dim StatementArray() As String = Split(Report.QueryString.ToString, "UNION ", , CompareMethod.Text)
                    For Index As Integer = 0 To StatementArray.Length - 1
                        If StatementArray(Index).ToUpper.IndexOf(" WHERE ") <> -1 Then
                            StatementArray(Index) = StatementArray(Index).Substring(0, StatementArray(Index).ToUpper.IndexOf(" WHERE ")).Trim
                        Else

                        End If
                    Next
                    Dim NewStatement As String = String.Empty
                    For Index As Integer = 0 To StatementArray.Length - 1
                        NewStatement += IIf(NewStatement = String.Empty, "", " UNION ") + StatementArray(Index)
                    Next
                    Me.Report.QueryString = NewStatement
                End If
            Else

                ' Splits the query at its last WHERE into the base query, the criteria, and the
                ' trailing GROUP BY and ORDER BY, so the caller's criteria can go in between. When
                ' a starting lookup was applied above, this finds that lookup's WHERE and
                ' overwrites the label text set there.
                If Me.Report.QueryString.ToUpper.LastIndexOf(" WHERE ") <> -1 Then

                    pnlCurrentWhereClause.Visible = True

                    Dim SQLStringParam As String = String.Empty
                    Dim WhereClausString As String = String.Empty
                    Dim OrderByString As String = String.Empty
                    Dim GroupByString As String = String.Empty

                    SQLStringParam = Report.QueryString.Substring(0, Report.QueryString.ToUpper.LastIndexOf(" WHERE "))
                    WhereClausString = Report.QueryString.Substring(Report.QueryString.ToUpper.LastIndexOf(" WHERE ")).Trim

                    ' For "SELECT * FROM T WHERE A=1 GROUP BY B ORDER BY C": OrderByString becomes
                    ' " ORDER BY C", and WhereClausString becomes "WHERE A=1 GROUP BY B".
                    If WhereClausString.ToUpper.IndexOf(" ORDER BY ") <> -1 Then
                        OrderByString = WhereClausString.Substring(WhereClausString.ToUpper.IndexOf(" ORDER BY "))
                        WhereClausString = WhereClausString.Substring(0, WhereClausString.ToUpper.IndexOf(" ORDER BY "))
                    End If

                    ' GroupByString becomes " GROUP BY B", but it is not cut from
                    ' WhereClausString, so the label shows "WHERE A=1 GROUP BY B".
                    If WhereClausString.ToUpper.IndexOf(" GROUP BY ") <> -1 Then
                        GroupByString = WhereClausString.Substring(WhereClausString.ToUpper.IndexOf(" GROUP BY "))
                    End If

                    lblCurrentWhereClause.Text = WhereClausString

                    ' The example gives "SELECT * FROM T " & SQLString & "  GROUP BY B  ORDER BY
                    ' C". Empty parts leave extra spaces, which the Trim below removes only at the
                    ' ends.
                    Report.QueryString = SQLStringParam & " " & SQLString & " " & GroupByString & " " & OrderByString

                Else
                    ' With no WHERE and an empty SQLString, this leaves a trailing space that the
                    ' next Trim removes.
                    Me.Report.QueryString = Me.Report.QueryString & " " & SQLString

                End If
            End If
        End If

        ' Trim removes the spaces left at either end by joining empty parts.
        Me.Report.QueryString = Me.Report.QueryString.Trim

        Try
            ' Data for the preview comes from this DataSource on the live report; PrintReport
            ' later copies only the data set, query and filter settings onto its fresh copy.
            Report.DataSource = Data.GetDataSet(Me.CurrentConnectionString, Me.CurrentDatabase, Report.ReportDataSet, Report.QueryString, Report.QueryTableName, True, False)
        Catch ex As Exception
            ' Only the missing-table error is turned into a message, after which the form
            ' continues with no data source. Any other error leaves the constructor, so the form
            ' is never created.
            If ex.Message.ToString.Contains("table does not exist or has no fields.") Then
                Dim msg As String = "Cannot run the report at this time."
                msg += vbCr + vbCr + "REASON: " + ex.Message
                msg += vbCr + vbCr + "SOLUTION: Add the table template using Impact or Impact Custom Tables Plus"
                MessageBox.Show(msg, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Else
                Throw ex
            End If
        End Try

        Try
            ' Parses the final query with the MS SQL syntax provider to get the QueryStatistics
            ' the criteria control needs. On a parse error the failure is logged and
            ' QueryStatistics is left unchanged.
            Dim MSSQLSyntaxProvider1 As New ActiveDatabaseSoftware.ActiveQueryBuilder.MSSQLSyntaxProvider
            Dim QueryBuilder1 As New ActiveDatabaseSoftware.ActiveQueryBuilder.QueryBuilder
            QueryBuilder1.SyntaxProvider = New ActiveDatabaseSoftware.ActiveQueryBuilder.MSSQLSyntaxProvider
            QueryBuilder1.SQL = Report.QueryString
            Me.QueryStatistics = QueryBuilder1.QueryStatistics
        Catch ex As Exception
            Utilities.LogError.Write(ex, "frmReportDesigner:QueryStatistics")
        End Try

        ' The control receives the report and statistics in its constructor and again through
        ' properties before RefreshUI, so both are set before it draws.
        Dim CriteriaControl As New CustomControls.usrListDataTables(Me.CurrentConnectionString, Nothing, Me, Me.Report, QueryStatistics)
        uiPanelFilterContainer.Controls.Add(CriteriaControl)
        CriteriaControl.Report = Me.Report
        CriteriaControl.QueryStatistics = QueryStatistics
        CriteriaControl.RefreshUI()
        CriteriaControl.BringToFront()

        ' Finds criteria controls bound to this report's path (here, the one just added) and has
        ' them apply their filters. PrintReport repeats the same loop.
        For Each ctrl As System.Windows.Forms.Control In uiPanelFilterContainer.Controls
            If TypeOf ctrl Is CustomControls.usrListDataTables Then
                If CType(ctrl, CustomControls.usrListDataTables).Report.ReportPath = Me.Report.ReportPath Then
                    CType(ctrl, CustomControls.usrListDataTables).UpdateFilters()
                End If
            Else
            End If
        Next

        ReportState = CType(2, DevExpress.XtraReports.UserDesigner.ReportState)
        UpdateReportOptions()
        Try
            ' A report whose role is below the user's criteria role gets a read-only filter panel.
            ' Errors from the comparison are ignored so they cannot stop construction.
            If Me.Report.SecurityRole < Me.CurrentUserSecurityRoleCriteria Then
                uiPanelFilterContainer.Enabled = False
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Looks up a label named xrlblReportName anywhere in the report, searching nested controls
    ''' too. If found, its text is put in the name box; if not, the box is disabled and a warning is
    ''' shown. The detail and footer check boxes are then synced from the report. Any exception is
    ''' swallowed, so the constructor never fails here.
    ''' </summary>
    Private Sub UpdateReportOptions()
        Try
            Dim lbl As DevExpress.XtraReports.UI.XRLabel = CType(CType(Report, DevExpress.XtraReports.UI.XRControl).FindControl("xrlblReportName", True), DevExpress.XtraReports.UI.XRLabel)
            If lbl IsNot Nothing Then
                txtReportName.Text = lbl.Text
                txtReportName.Enabled = True
                lblReportNameMissing.Visible = False
            Else
                txtReportName.Enabled = False
                lblReportNameMissing.Visible = True
            End If

            chkHideDetails.Checked = Report.HideDetails
            chkUseCriteriaInFooter.Checked = Report.UseCriteriaInFooter

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Saves the combo choice as a preference. For ALWAYS and ASK, it calls
    ''' PrintReport("RememberFilters"), which prints nothing but may save the layout, with ASK
    ''' prompting first. This must happen before Report is cleared, because PrintReport reads
    ''' Me.Report. Locked reports skip both the preference and the save.
    ''' </summary>
    Private Sub me_FormClosing() Handles Me.FormClosing
        Try

            If Me.Report.LockCriteria = True Then
            Else
                Dim SavedCriteriaSetting As String = PreferencesReportRuntime.GetValue("RememberReportCriteria")
                Select Case cboReportCriteria.SelectedIndex
                    Case 0
                        PreferencesReportRuntime.SetValue("RememberReportCriteria", "ALWAYS")
                        PrintReport("RememberFilters")
                    Case 2
                        PreferencesReportRuntime.SetValue("RememberReportCriteria", "ASK")
                        PrintReport("RememberFilters")
                    Case Else
                        PreferencesReportRuntime.SetValue("RememberReportCriteria", "NEVER")
                End Select
            End If
            If Me.Report IsNot Nothing Then
                Me.Report.DataSource = Nothing
                Me.Report = Nothing
                ' Do not clear Report.ReportDataSet here.
            End If

        Catch ex As Exception
            Utilities.LogError.Write(ex, "PrintPreviewBarItem25_ItemClick")
        End Try

    End Sub

    ''' <summary>
    ''' Closing the form runs me_FormClosing, which may save the criteria.
    ''' </summary>
    Private Sub PrintPreviewBarItem25_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        Try
            Me.Close()
        Catch ex As Exception
            Utilities.LogError.Write(ex, "PrintPreviewBarItem25_ItemClick")
        End Try
    End Sub

    Private Sub mnu_Help_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnu_Help.ItemClick
        ' Both help buttons open the same page through the shell.
        System.Diagnostics.Process.Start("https://www.vendor.example/support/parameterized_report.htm")
    End Sub

    Private Sub mnu_helpPreview_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnu_helpPreview.ItemClick
        System.Diagnostics.Process.Start("https://www.vendor.example/support/parameterized_report.htm")
    End Sub

    ''' <summary>
    ''' Both this button and the close-preview button return to the run page.
    ''' </summary>
    Private Sub mnu_Paramteres_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnu_Paramteres2.ItemClick
        Me.PrintRibbonController1.RibbonControl.SelectedPage = RibbonPageRun
    End Sub

    Private Sub mnu_ClosePreview_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnu_ClosePreview.ItemClick
        Me.PrintRibbonController1.RibbonControl.SelectedPage = RibbonPageRun
    End Sub

    ''' <summary>
    ''' One handler serves several buttons and chooses the action by item name. Validate and
    ''' ValidateChildren first commit any pending edits, such as the script parameter text, before
    ''' PrintReport reads the controls.
    ''' </summary>
    Private Sub BarButtonItem2_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnu_Print.ItemClick, mnu_QuickPrint.ItemClick, mnu_Preview.ItemClick
        Try

            Me.Validate()
            Me.ValidateChildren()

            Select Case e.Item.Name
                Case "mnu_AutoRun"

                    PrintReport("AUTORUN")
                Case "mnu_Print"
                    PrintReport("PrintDialog")
                Case "mnu_QuickPrint"
                    PrintReport("Print")
                Case "mnu_Preview"
                    ' Preview is not built here; the SelectedPageChanging handler calls
                    ' PrintReport("PrintPreview") when the page changes.
                    Me.PrintRibbonController1.RibbonControl.SelectedPage = RibbonPagePreview
            End Select

        Catch ex As Exception
            Utilities.LogError.Write(ex, "ItemClick")
        End Try
    End Sub
    ''' <summary>
    ''' Attached in PrintReport only for the length of one call, and removed again after the print
    ''' action.
    ''' </summary>
    Private Sub printingSystem_StartPrint(sender As Object, e As PrintDocumentEventArgs)

        Try
        Catch ex As Exception
            Utilities.LogError.Write(ex, "printingSystem_StartPrint")
        End Try

    End Sub
    ''' <summary>
    ''' Runs before the page switch and matches page names without regard to case. The run page
    ''' shows the filter panels, and shows the where-clause panel only if the label has text. The
    ''' preview page builds the preview first and then swaps the panels. A null page is ignored.
    ''' </summary>
    Private Sub RibbonControl_SelectedPageChanging(sender As Object, e As DevExpress.XtraBars.Ribbon.RibbonPageChangingEventArgs) Handles RibbonControl1.SelectedPageChanging
        Try
            If Not e.Page Is Nothing Then
                Select Case e.Page.Name.ToUpper
                    Case "RibbonPageRun".ToUpper
                        uiPanelHeaderContainer.Visible = False
                        uiPanelFilterContainer.Visible = True
                        uiPanelScriptParameters.Visible = True
                        PrintControl1.Visible = False
                        RibbonStatusBar1.Visible = False
                        If lblCurrentWhereClause.Text <> String.Empty Then
                            pnlCurrentWhereClause.Visible = True
                        Else
                        End If
                    Case "RibbonPagePreview".ToUpper
                        PrintReport("PrintPreview")
                        uiPanelHeaderContainer.Visible = False
                        uiPanelFilterContainer.Visible = False
                        uiPanelScriptParameters.Visible = False
                        PrintControl1.Visible = True
                        RibbonStatusBar1.Visible = True
                        pnlCurrentWhereClause.Visible = False
                    Case Else
                End Select
            End If

        Catch ex As Exception
            Utilities.LogError.Write(ex, "RibbonControl_SelectedPageChanging")
        End Try


    End Sub
    ''' <summary>
    ''' PrintMethod is matched without regard to case against RememberFilters, PrintDialog, Print,
    ''' PrintPreviewClose and PrintPreview. Any other value does nothing but still reaches the save
    ''' step. Each call works on a fresh copy loaded from RepxFileName.
    ''' </summary>
    Private Sub PrintReport(ByVal PrintMethod As String)
        Try
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            Dim Report As New Reporting.Gallanex.ReportDesigner.XtraReportACT

            Report.LoadLayout(Me.RepxFileName)
            Report.ReportPath = RepxFileName
            Report.CurrentDatabase = CurrentDatabase
            ' Hiding details affects only this copy, and the layout file too if this copy is saved
            ' below.
            CType(Report, DevExpress.XtraReports.UI.XtraReportBase).Bands(DevExpress.XtraReports.UI.BandKind.Detail).Visible = (Not chkHideDetails.Checked)
            Report.CurrentConnectionString = Me.CurrentConnectionString

            ' Unlike the constructor, this search is case-sensitive and has no leading space.
            ' Filters are re-applied only when the live query contains no "WHERE ".
            If Me.Report.QueryString.LastIndexOf("WHERE ") > -1 Then
            Else
                'No Original WHERE Clause
                For Each ctrl As System.Windows.Forms.Control In uiPanelFilterContainer.Controls
                    If TypeOf ctrl Is CustomControls.usrListDataTables Then
                        If CType(ctrl, CustomControls.usrListDataTables).Report.ReportPath = Me.Report.ReportPath Then
                            CType(ctrl, CustomControls.usrListDataTables).UpdateFilters()
                        End If
                    Else
                    End If
                Next
            End If


            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            ' The local variable Report shadows the field, so Me.Report is needed to reach the
            ' live report whose query and filters are copied onto the copy.
            Report.ReportDataSet = Me.Report.ReportDataSet
            Report.QueryString = Me.Report.QueryString
            Report.QueryFilterEditor = Me.Report.QueryFilterEditor

            Report.ScriptParameters = txtScriptParameters.Text

            Dim pt As DevExpress.XtraReports.UI.ReportPrintTool = New DevExpress.XtraReports.UI.ReportPrintTool(Report, False)

            AddHandler pt.PrintingSystem.StartPrint, AddressOf printingSystem_StartPrint

            pt.PrintingSystem.ShowPrintStatusDialog = False
            pt.PrintingSystem.ShowMarginsWarning = False

            ' Clears one specific watermark text so it does not appear on the output.
            If CType(Report.Watermark, DevExpress.XtraPrinting.Drawing.PageWatermark).Text = "Impact Trial Mode" Then CType(Report.Watermark, DevExpress.XtraPrinting.Drawing.PageWatermark).Text = String.Empty

            Select Case PrintMethod.ToUpper
                Case "RememberFilters".ToUpper
                Case "PrintDialog".ToUpper
                    pt.PrintDialog()
                Case "Print".ToUpper
                    pt.Print()
                Case "PrintPreviewClose".ToUpper
                    Me.PrintRibbonController1.RibbonControl.SelectedPage = RibbonPagePreview
                    uiPanelFilterContainer.Visible = True
                    uiPanelScriptParameters.Visible = True
                    PrintControl1.Visible = False
                Case "PrintPreview".ToUpper
                    ' The control is bound to the copy's printing system before CreateDocument, so
                    ' the generated pages appear in PrintControl1.
                    PrintControl1.PrintingSystem = Report.PrintingSystem
                    Report.PrintingSystem.SetCommandVisibility(CType(1, PrintingSystemCommand), DevExpress.XtraPrinting.CommandVisibility.All)
                    Report.CurrentDatabase = CurrentDatabase
                    Report.CreateDocument()
                    uiPanelFilterContainer.Visible = False
                    uiPanelScriptParameters.Visible = False
                    PrintControl1.Visible = True
            End Select

            RemoveHandler pt.PrintingSystem.StartPrint, AddressOf printingSystem_StartPrint
            Dim result As Boolean = False
            ' Index 0 saves after every call, including print and preview. Index 2 asks only when
            ' PrintMethod is "RememberFilters", a case-sensitive test here. Any other index never
            ' saves. Saving overwrites the layout file with the current query, filters and script
            ' parameters.
            Select Case cboReportCriteria.SelectedIndex
                Case 0 'ALWAYS
                    result = True
                Case 2 'ASK
                    If PrintMethod = "RememberFilters" Then
                        If System.Windows.Forms.MessageBox.Show("Save report criteria?", "Report Runner", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                            result = True
                        End If
                    End If
                Case Else
                    result = False
            End Select
            If result = True Then Report.SaveLayout(Me.RepxFileName)

            mnu_Print.Enabled = True

        Catch ex As Exception
            ' Errors are logged and shown but not rethrown, so callers such as me_FormClosing
            ' carry on.
            Utilities.LogError.Write(ex, "PrintReport")
            System.Windows.Forms.MessageBox.Show(ex.Message, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Draws five yellow 100 by 50 text bricks, "Item #1" to "Item #5", at x = 10 and y = 0, 100,
    ''' 200, 300 and 400.
    ''' </summary>
    Private Sub OnDocumentCreated(ByVal Sender As Object, ByVal e As CreateAreaEventArgs)
        Try
            For i As Integer = 0 To 4
                Dim txtBrick As TextBrick = New TextBrick()
                txtBrick.Text = "Item #" & (i + 1).ToString()
                txtBrick.BackColor = Color.Yellow
                txtBrick.Rect = New RectangleF(10, i * 100, 100, 50)
                e.Graph.DrawBrick(txtBrick, txtBrick.Rect)
            Next i
        Catch ex As Exception
            Utilities.LogError.Write(ex, "OnDocumentCreated")
        End Try

    End Sub
End Class
