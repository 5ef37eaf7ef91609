' Handles two kinds of designer events for the report design form: components dropped onto the
' design surface, and ribbon page changes. When a subreport is added, the user picks a layout file
' and a pair of linking fields. A BeforePrint script is then generated that filters the subreport
' by the parent row's value. When a data-bound control is added, its binding is rebuilt from the
' dtACT_COLUMNS lookup table and given a format chosen by data type. Ribbon page changes go
' through ShowPage, which hides the overlay panels, reloads data and shows the panel for the
' chosen page. Pages that ShowPage selects in code are selected with the SelectedPageChanging
' handler detached, so the handler does not re-enter ShowPage; AddHandlers is where that handler
' and the query builder handlers are first attached.
Imports System.ComponentModel.Design
Imports ActiveDatabaseSoftware.ActiveQueryBuilder
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraReports.UserDesigner
Imports System.Drawing
Imports System.Windows.Forms
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraReports.Parameters
Imports System.Data.OleDb
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraReports.Design
Imports DevExpress.XtraEditors.ButtonPanel
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraEditors
Imports System.IO
Imports System.ComponentModel
Imports Gallanex.Common.Utilities

Partial Public Class frmReportDesigner
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs for every component added to the design surface. The subreport block and the XRControl
    ''' block are separate If statements. Because XRSubreport derives from XRControl, a new
    ''' subreport also passes through the binding block, which does nothing more while it has no
    ''' data bindings.
    ''' </summary>
    Private Sub componentChangeService_ComponentAdded(sender As Object, e As ComponentEventArgs)

        Try
            If TypeOf e.Component Is XRSubreport Then
                Dim SubReportFileName As OpenFileDialog = New OpenFileDialog
                SubReportFileName.InitialDirectory = Path.GetDirectoryName(RepxFileName) & "\"
                SubReportFileName.DefaultExt = "repx"
                SubReportFileName.Filter = "Impact Report (*.repx)|*.repx|All Files| *.*"

                If SubReportFileName.ShowDialog(Me) = DialogResult.OK Then
                    ' The subreport points at the chosen file before the link dialog is shown. If
                    ' the link dialog is cancelled or the layout is rejected, the new subreport
                    ' component is disposed instead.
                    CType(e.Component, XRSubreport).ReportSourceUrl = SubReportFileName.FileName


                    'Add field to parent report for linking purpose
                    'Add the link Identifier To the New Report.
                    Dim FrmAddForeignKey As New frmSubReportBridge
                    ' The parent-side list of the bridge dialog is filled with the output column
                    ' names of this form's current query.
                    For i As Integer = 0 To QueryStatistics.OutputColumns.Count - 1
                        FrmAddForeignKey.addReportField(QueryStatistics.OutputColumns(i).ColumnName)
                    Next

                    'Let's get the Actual SubReport------------------------------------------
                    Dim xtraReportACT1 As New Gallanex.ReportDesigner.XtraReportACT
                    ' The chosen layout is loaded into a separate report object only to read its
                    ' query, data set and table name. That object is disposed on every path that
                    ' leaves this block.
                    xtraReportACT1.LoadLayout(SubReportFileName.FileName)
                    Dim qb As QueryBuilder = Nothing
                    'Make sure we are dealing with an actual Report Object 
                    If xtraReportACT1.ReportDataSet <> String.Empty Then
                        MessageBox.Show("This report was created using the 'Report Wizard' and cannot be used as a sub report.", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
                        e.Component.Dispose()
                        xtraReportACT1.Dispose()
                        FrmAddForeignKey.Dispose()
                        SubReportFileName.Dispose()
                        Exit Sub
                    End If

                    ' The subreport's QueryString is parsed with the MSSQL syntax provider, so
                    ' that its output columns can fill the child-side list of the dialog.
                    qb = New QueryBuilder
                    qb.SyntaxProvider = New MSSQLSyntaxProvider
                    qb.SQL = xtraReportACT1.QueryString

                    For i As Integer = 0 To qb.QueryStatistics.OutputColumns.Count - 1
                        FrmAddForeignKey.addSubReportField(qb.QueryStatistics.OutputColumns(i).ColumnName)
                    Next

                    If FrmAddForeignKey.ShowDialog() = DialogResult.OK Then
                        Dim fieldReport As String = FrmAddForeignKey.getReportField
                        Dim fieldSubReport As String = FrmAddForeignKey.getSubReportField()
                        ' The table qualifier defaults to the subreport's QueryTableName. The loop
                        ' replaces it with the alias of the output column named as the child
                        ' field. Without an alias, it uses the expression text before the first
                        ' dot: an expression "C.NAME" gives "C". If neither applies, the default
                        ' stays.
                        Dim tablereport As String = xtraReportACT1.QueryTableName
                        For i As Integer = 0 To qb.QueryStatistics.OutputColumns.Count - 1
                            If fieldSubReport = qb.QueryStatistics.OutputColumns(i).ColumnName Then
                                If qb.QueryStatistics.OutputColumns(i).ObjectAlias <> String.Empty Then
                                    tablereport = qb.QueryStatistics.OutputColumns(i).ObjectAlias
                                    Exit For
                                Else
                                    'no Alias... 
                                    If qb.QueryStatistics.OutputColumns(i).Expression.Contains(".") Then
                                        tablereport = qb.QueryStatistics.OutputColumns(i).Expression.Substring(0, qb.QueryStatistics.OutputColumns(i).Expression.IndexOf("."))
                                        Exit For
                                    End If
                                End If
                            End If
                        Next

                        ' The subreport control's name prefixes the generated handler. A control
                        ' named "xrSubreport1" yields "xrSubreport1_BeforePrint", and
                        ' Scripts.OnBeforePrint below is set to that same text, so the two must
                        ' stay in step.
                        Dim functionName As String = CType(e.Component, XRSubreport).Name
                        ' The script is appended only when the user asks for it. Without it, the
                        ' subreport is linked to its file but never filtered by the parent row.
                        If FrmAddForeignKey.AddScript Then
                            ' The C# script reads the parent column as a Guid. It builds a filter
                            ' such as [T].[F] = 'value', doubling any single quote in the value.
                            If Report.ScriptLanguage = DevExpress.XtraReports.ScriptLanguage.CSharp Then
                                Report.ScriptsSource = Report.ScriptsSource & "
// ----------------------------------------------------------------------------------------)
// Build the relation between the two reports
// Set the Subreport connection string the same as the parents report
// ----------------------------------------------------------------------------------------)
private void " & functionName & "_BeforePrint(Object sender, System.Drawing.Printing.PrintEventArgs e)
{
   Guid guidId =  (Guid)GetCurrentColumnValue(""" & fieldReport & """) ;
   string relationValue = guidId.ToString();
   ((XRSubreport)sender).ReportSource.FilterString =  ""[" & tablereport & "].[" & fieldSubReport & "]  = '"" + relationValue.Replace(""'"",""''"")+""'"";
   
  //  Gallanex.Common.Reporting.Gallanex.ReportDesigner.XtraReportACT Report = (sender as Gallanex.Common.Reporting.Gallanex.ReportDesigner.XtraReportACT);
  // XtraReport rootreport = (sender as Gallanex.Common.Reporting.Gallanex.ReportDesigner.XtraReportACT).RootReport;
  // Report.CurrentConnectionString = ((Gallanex.Common.Reporting.Gallanex.ReportDesigner.XtraReportACT)rootreport).CurrentConnectionString; 
}"

                            Else
                                ' The VB script reads the current row's value as a string and
                                ' builds the same filter. It also copies the root report's
                                ' connection string onto the subreport's source.
                                Report.ScriptsSource = Report.ScriptsSource & "
'----------------------------------------------------------------------------------------)
' Build the relation between the two reports
' Set the Subreport connection string the same as the parents report
'----------------------------------------------------------------------------------------)
Private Sub " & functionName & "_BeforePrint(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
 	Dim relationValue as string = me.GetCurrentRow().Row.Item(""" & fieldReport & """).tostring()
 	sender.ReportSource.FilterString = ""[" & tablereport & "].[" & fieldSubReport & "]  = '"" + relationValue.Replace(""'"",""''"")+""'""
 	sender.ReportSource.CurrentConnectionString = sender.rootreport.CurrentConnectionString 
End Sub"
                            End If


                            Dim srv As ISelectionService = TryCast(DesignPanel.GetService(GetType(ISelectionService)), ISelectionService)
                            ' This names the handler appended above as the subreport's BeforePrint
                            ' script, so it runs each time the subreport prints.
                            CType(e.Component, XRSubreport).Scripts.OnBeforePrint = functionName & "_BeforePrint"
                        End If


                    Else
                        ' Cancelling the link dialog removes the subreport that was just dropped.
                        e.Component.Dispose()
                    End If
                    xtraReportACT1.Dispose()
                    FrmAddForeignKey.Dispose()
                End If
                SubReportFileName.Dispose()
            End If
            If TypeOf e.Component Is XRControl Then
                Dim field As XRControl = TryCast(e.Component, XRControl)


                Dim BandServce As IBandViewInfoService = TryCast(DesignPanel.GetService(GetType(IBandViewInfoService)), IBandViewInfoService)
                Dim c1 As XRControl = CType(e.Component, XRControl)
                ' This gets the control under the mouse pointer at the moment the component is
                ' added, which is the band it was dropped onto. The band checks below use it.
                Dim c2 As XRControl = BandServce.GetControlByScreenPoint(MousePosition)

                If field.DataBindings.Count = 0 Then
                End If

                If field.DataBindings.Count > 0 Then
                    ' Only the first binding is examined. Its DataMember is expected in the form
                    ' "View.Column". A value without a dot makes Substring(0, -1) throw, and the
                    ' outer Catch logs that.
                    Dim strfull As String = field.DataBindings(0).DataMember
                    Dim strTable As String = strfull.Substring(0, strfull.LastIndexOf("."))
                    Dim strViewName As String = strTable
                    Dim strColumn As String
                    ' Band checks apply only to wizard-built reports. A DetailReportBand whose
                    ' DataMember is not in the path only raises a warning and keeps the binding. A
                    ' DetailBand inside a DetailReportBand whose DataMember is not a prefix
                    ' redirects the view name: "Orders.Total" dropped in a "Customers" band is
                    ' bound under "Customers".
                    If Report.ReportDataSet <> String.Empty Then
                        If TypeOf c2 Is DetailReportBand Then
                            If strfull.Contains(CType(c2, DetailReportBand).DataMember) = False Then
                                MessageBox.Show("This field was dropped onto the wrong report band. Please move this field to the appropriate band named :" & strfull.Substring(0, strfull.LastIndexOf(".")) & ".", "Impact Report Designer", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                            End If
                        ElseIf TypeOf c2 Is DetailBand Then
                            If TypeOf CType(c2, DetailBand).Parent Is DetailReportBand Then
                                Dim bandDataMember As String = CType(CType(c2, DetailBand).Parent, DetailReportBand).DataMember
                                If strfull.ToString.ToUpper.StartsWith(bandDataMember.ToUpper & ".") = False Then
                                    strViewName = bandDataMember
                                End If
                            End If
                        ElseIf TypeOf c2 Is GroupHeaderBand Then
                        End If
                    End If


                    ' The column name is the text after the last dot; "Orders.Total" gives table
                    ' "Orders" and column "Total".
                    strColumn = strfull.Substring(strfull.LastIndexOf(".") + 1)
                    Dim drs() As DataRow = Nothing

                    ' The lookup matches display name and provider view. Single quotes are
                    ' stripped from both values, not escaped, so the DataTable.Select expression
                    ' stays well formed.
                    drs = dtACT_COLUMNS.Select("(DISPLAYNAME = '" & (strColumn.ToString.Replace("'", "")) & "') AND (PROVIDER_VIEWNAME = '" & strTable.ToString.Replace("'", "") & "')")
                    If drs.Length = 0 Then
                        ' With no match, the lookup is retried against the "History" view, but
                        ' only when the query text contains that history column list.
                        If QueryBuilder1.SQL.Contains("HISTORY.DETAILS,") Then
                            strTable = "History"
                            drs = dtACT_COLUMNS.Select("(DISPLAYNAME = '" & (strColumn.ToString.Replace("'", "")) & "') AND (PROVIDER_VIEWNAME = '" & strTable.ToString.Replace("'", "") & "')")
                        End If
                    End If
                    ' On a match, the binding is replaced by one to the row's FUNCTIONCOLUMN under
                    ' the possibly redirected view name. Picture boxes bind Image and zoom to fit;
                    ' other controls bind Text.
                    If drs.Length > 0 Then
                        field.DataBindings.Clear()
                        strColumn = drs(0)("FUNCTIONCOLUMN")

                        If TypeOf e.Component Is XRPictureBox Then
                            field.DataBindings.AddRange(New XRBinding() {New XRBinding("Image", Nothing, strViewName & "." & strColumn)})
                            CType(field, XRPictureBox).Sizing = DevExpress.XtraPrinting.ImageSizeMode.ZoomImage
                        Else
                            field.DataBindings.AddRange(New XRBinding() {New XRBinding("Text", Nothing, strViewName & "." & strColumn)})
                        End If

                        field.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft

                        ' The format is chosen by ACTDATATYPE, compared case-insensitively; other
                        ' types get no format string. "{0:#,#}" shows 1234567 as "1,234,567" and
                        ' zero as empty text. Currency values are also right-aligned.
                        Select Case drs(0)("ACTDATATYPE").ToString.ToUpper
                            Case "DATE"
                                field.DataBindings(0).FormatString = "{0:d}"
                            Case "DATETIME"
                                field.DataBindings(0).FormatString = "{0:MMMM dd, yyyy h:mm tt}"
                            Case "NUMBER"
                                field.DataBindings(0).FormatString = "{0:#,#}"
                            Case "CURRENCY"
                                field.DataBindings(0).FormatString = "{0:c}"
                                field.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
                            ' Memo columns must render as RTF. A rich text control is rebound to
                            ' Rtf. Any other control is replaced by a new XRRichText at the same
                            ' location, bound to Rtf and added through the design panel, and the
                            ' dropped control is disposed.
                            Case "MEMO"
                                If TypeOf e.Component Is XRRichText Then
                                    field.DataBindings.Clear()
                                    strColumn = drs(0)("FUNCTIONCOLUMN")
                                    field.DataBindings.AddRange(New XRBinding() {New XRBinding("Rtf", Nothing, strViewName & "." & strColumn)})
                                Else
                                    Dim oRichTextBox As New XRRichText
                                    oRichTextBox.LocationF = field.LocationF
                                    oRichTextBox.DataBindings.AddRange(New XRBinding() {New XRBinding("Rtf", Nothing, strViewName & "." & strColumn)})
                                    DesignToolHelper.AddToContainer(DesignPanel, oRichTextBox)
                                    e.Component.Dispose()

                                End If
                        End Select
                    Else
                        'this could be a calculated Field-----
                        field.DataBindings.Clear()
                        field.DataBindings.AddRange(New XRBinding() {New XRBinding("Text", Nothing, strViewName & "." & strColumn)})
                    End If
                Else
                End If
            ElseIf TypeOf e.Component Is CalculatedField Then
                Dim field As CalculatedField = TryCast(e.Component, CalculatedField)
                ' A new calculated field only needs the field list refreshed so that it appears
                ' there.
                RefreshFieldList(True)
            End If
        Catch ex As Exception
            ' Every exception is logged under this tag and not rethrown, so a failed drop leaves
            ' the component as it was at the point of failure.
            LogError.Write(ex, "ComponentAdded")
        End Try
    End Sub

    ''' <summary>
    ''' Entry point for ribbon page changes made by the user. The page name is upper-cased to match
    ''' ShowPage's Case labels.
    ''' </summary>
    Private Sub RibbonControl_SelectedPageChanging(xxxsender As Object, e As DevExpress.XtraBars.Ribbon.RibbonPageChangingEventArgs)
        Try
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            Me.SuspendLayout()
            ShowPage(e.Page.Name.ToUpper)
            Me.ResumeLayout()
        Catch ex As OleDbException
            ' Only this exact missing-procedure message offers the repair through Activities. Any
            ' other OleDb error is rethrown to the caller instead of being logged.
            If ex.Message = "Could not find stored procedure 'dbo.PRC_CLR_GET_ACTIVITIES'." Then
                If Windows.Forms.MessageBox.Show("The procedure PRC_CLR_GET_ACTIVITIES is missing in your database." & vbNewLine & vbNewLine & "Do you want to fix this now?", "Query Builder", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                    Classes.Activities.FIX_PRC_CLR_GET_ACTIVITIES(HostFramework)
                End If
            Else
                Throw ex
            End If
        Catch ex As Exception
            LogError.Write(ex, "RibbonControl_SelectedPageChanging")
        End Try
    End Sub

    ''' <summary>
    ''' Calls UpdateReport first, then hides the dashboard, query, reminder and cover panels. If the
    ''' cover was showing, the field list is restored, docked right at a width of 200. The page is
    ''' then chosen by comparing against the upper-cased names of the ribbon pages.
    ''' </summary>
    Private Sub ShowPage(PageName As String)
        Try
            PageName = PageName.ToUpper
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            Me.SuspendLayout()
            UpdateReport()

            If XtraTabControlDashboard.Visible Then XtraTabControlDashboard.Visible = False
            If pnlContainerFillQuery.Visible Then pnlContainerFillQuery.Visible = False
            If pnlReminders.Visible Then pnlReminders.Visible = False
            If pnlReportCover.Visible Then
                pnlReportCover.Visible = False
                'bring back fieldList
                FieldListDockPanel1.Visible = True
                FieldListDockPanel1.Dock = DevExpress.XtraBars.Docking.DockingStyle.Right
                FieldListDockPanel1.Width = 200
            End If
            Dim SelectedPage As String = PageName
            Select Case SelectedPage
                ' The dashboard reloads the data set before it is populated. A failed load is
                ' ignored, so the dashboard is populated from whatever DataSource is set.
                Case RibbonPageDashboard.Name.ToUpper
                    RibbonStatusBar1.Visible = False
                    XtraTabControlDashboard.BringToFront()
                    XtraTabControlDashboard.Visible = True
                    Try
                        Report.DataSource = Data.GetDataSet(Report, QueryBuilder1, False, True)
                    Catch exx As Exception
                    End Try
                    PopulateDashboard()

                Case RibbonPageColumn.Name.ToUpper
                    RibbonStatusBar1.Visible = True
                    Try
                        If Report IsNot Nothing Then
                            ' The column page loads data only when none is set yet and QuickBooks
                            ' mode is off. It then enables scripts, disables the designer menu
                            ' item and refreshes the field list.
                            If Report.DataSource Is Nothing Then
                                If QuickBooksMode Then
                                Else
                                    Report.DataSource = Data.GetDataSet(Report.CurrentConnectionString, Me.Report.CurrentDatabase, Report.ReportDataSet, Report.QueryString, Report.QueryTableName, True, True)
                                End If
                            End If

                        End If
                    Catch ex As Exception
                    End Try

                    mnu_Scripts.Enabled = True
                    mnu_Designer.Enabled = False
                    RefreshFieldList(True)
                Case RibbonPageSchedule.Name.ToUpper

                    ' The schedule page first runs the column page's steps so that data and the
                    ' field list are loaded. It then reselects itself with the handler detached
                    ' and shows the reminders over the report cover.
                    Me.ShowPage("RIBBONPAGECOLUMN")
                    XrDesignRibbonController1.RibbonControl.SelectedPage = RibbonPageColumn
                    RibbonStatusBar1.Visible = False
                    ' The handler is detached while pages are selected from code, so
                    ' SelectedPageChanging does not re-enter ShowPage. It is reattached in the
                    ' Finally.
                    RemoveHandler Me.RibbonControl.SelectedPageChanging, AddressOf RibbonControl_SelectedPageChanging
                    Me.SuspendLayout()
                    Try
                        XrDesignRibbonController1.RibbonControl.SelectedPage = RibbonPageSchedule
                        pnlReminders.BringToFront()
                        pnlReminders.Visible = True
                        pnlReportCover.Visible = True
                    Finally
                        AddHandler Me.RibbonControl.SelectedPageChanging, AddressOf Me.RibbonControl_SelectedPageChanging
                        Me.ResumeLayout()
                    End Try
                Case RibbonPageWizard.Name.ToUpper()
                    RibbonStatusBar1.Visible = False
                    Try
                        ' The wizard page reloads the data set, selects the Column ribbon page and
                        ' shows the query panel above the cover, so the ribbon shows Column while
                        ' the query panel is in front.
                        Report.DataSource = Data.GetDataSet(Report, QueryBuilder1, True, True)
                    Catch ex As Exception
                    End Try

                    RemoveHandler Me.RibbonControl.SelectedPageChanging, AddressOf RibbonControl_SelectedPageChanging
                    Me.SuspendLayout()
                    Try
                        XrDesignRibbonController1.RibbonControl.SelectedPage = RibbonPageColumn
                        pnlContainerFillQuery.BringToFront()
                        pnlContainerFillQuery.Visible = True
                        pnlReportCover.Visible = True
                    Finally
                        AddHandler Me.RibbonControl.SelectedPageChanging, AddressOf Me.RibbonControl_SelectedPageChanging
                        Me.ResumeLayout()
                    End Try
                Case RibbonPageQuery.Name.ToUpper
                    RibbonStatusBar1.Visible = False
                    Try
                        If Report IsNot Nothing Then
                            If QuickBooksMode Then
                            Else
                                ' The query page does the same as the wizard page, except that it
                                ' loads no data in QuickBooks mode or when there is no Report.
                                Report.DataSource = Data.GetDataSet(Report, QueryBuilder1, True, True)
                            End If
                        Else
                            If HostFramework IsNot Nothing Then
                            End If
                        End If
                    Catch ex As Exception
                    End Try


                    RemoveHandler Me.RibbonControl.SelectedPageChanging, AddressOf RibbonControl_SelectedPageChanging
                    Me.SuspendLayout()
                    Try
                        XrDesignRibbonController1.RibbonControl.SelectedPage = RibbonPageColumn
                        pnlContainerFillQuery.BringToFront()
                        pnlContainerFillQuery.Visible = True
                        pnlReportCover.Visible = True
                    Finally
                        AddHandler Me.RibbonControl.SelectedPageChanging, AddressOf Me.RibbonControl_SelectedPageChanging
                        Me.ResumeLayout()
                    End Try
                Case RibbonPageLayout.Name.ToUpper
                    RibbonStatusBar1.Visible = False
                    ' The layout page drops the cover so the design panel itself is visible, then
                    ' repaints it.
                    pnlReportCover.Visible = False


                    RibbonStatusBar1.Refresh()
                    DesignPanel.Refresh()
                ' The HTML page needs nothing beyond the shared hiding done above.
                Case "RibbonPageHTML".ToUpper

            End Select
        Catch ex As Exception
            ' Errors are logged, and the Finally resumes layout whatever happened.
            LogError.Write(ex, "ShowPage")
        Finally
            Me.ResumeLayout()
        End Try
    End Sub

    Sub PreDispose()


    End Sub
    Private Sub test()
        Dim testText As String = ""
    End Sub
    ''' <summary>
    ''' Attaches the query builder, ribbon and design panel handlers. Each call attaches another
    ''' copy of every handler, so it is meant to run once per form.
    ''' </summary>
    Public Sub AddHandlers()

        AddHandler QueryBuilder1.LinkCreating, AddressOf queryBuilder1_LinkCreating
        AddHandler QueryBuilder1.DiagramObjectAdding, AddressOf queryBuilder1_DiagramObjectAdding
        AddHandler QueryBuilder1.DatasourceFieldAdding, AddressOf queryBuilder1_DatasourceFieldAdding
        AddHandler QueryBuilder1.DatasourceFieldRemoving, AddressOf queryBuilderTables_DatasourceFieldRemoving
        AddHandler QueryBuilder1.MetadataContainer.ObjectMetadataLoaded, AddressOf qbMetadataLoaded
        AddHandler QueryBuilder1.DiagramObjectDeleting, AddressOf queryBuilderTables_DiagramObjectDeleting
        AddHandler QueryBuilder1.Load, AddressOf queryBuilder1_Load
        ' This is the handler ShowPage detaches and reattaches around selecting pages in code.
        AddHandler RibbonControl.SelectedPageChanging, AddressOf RibbonControl_SelectedPageChanging
        If IsNothing(DesignPanel) = False Then
            AddHandler DesignPanel.DesignerHostLoaded, AddressOf DesignPanel_DesignerHostLoaded
            ' The loaded handler is also called directly, with Nothing as its event arguments, to
            ' cover a designer host that finished loading before the handler was attached.
            DesignPanel_DesignerHostLoaded(DesignPanel, Nothing)
            ' Save commands are routed through SaveCommandHandler for the MDI controller's active
            ' design panel.
            DesignPanel.AddCommandHandler(New SaveCommandHandler(XrDesignMdiController1.ActiveDesignPanel, Nothing, Nothing))
        End If
    End Sub


End Class
