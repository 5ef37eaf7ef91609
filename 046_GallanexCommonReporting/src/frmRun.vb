' Runs a saved report layout file inside a ribbon window. The constructor loads the layout and
' checks the user's security role against the report's. It then fills the data source, cuts the
' query at its last "WHERE " and hosts a filter-list control that rebuilds the filters.
' PrintReport is the one path for printing, previewing and saving criteria: it loads a fresh copy
' of the layout, copies the working report's query, dataset, filter editor and script parameters
' onto it, sets or clears the trial watermark, then acts on the requested method. The
' RememberReportCriteria preference is read when the form is built and written when it closes, and
' it decides whether the layout file is overwritten with the current criteria.
Imports Gallanex.Common.Utilities
Imports DevExpress.XtraReports.UI
Imports Gallanex.Common
Imports Gallanex.Common.Data
Imports DevExpress.XtraPrinting

Imports Gallanex.Common.Utilities.Computer

Imports System.Security.Permissions

Imports System.IO
Imports DevExpress.XtraBars
Imports Gallanex.Common.Reporting.Gallanex.ReportDesigner

Partial Public Class frmRun
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

    Friend WithEvents PrintPreviewRibbonPageGroup8 As DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPageGroup
    Friend WithEvents PrintPreviewRibbonPageGroup9 As DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPageGroup
    Friend WithEvents mnu_ClosePreview As DevExpress.XtraBars.BarButtonItem

    Friend WithEvents RibbonPageGroup2 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents mnu_home As DevExpress.XtraBars.BarButtonItem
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
    ''' <summary>
    ''' Index 0 means ALWAYS, 1 means NEVER and 2 means ASK; the constructor, FormClosing and
    ''' PrintReport all rely on this mapping.
    ''' </summary>
    Friend WithEvents cboReportCriteria As System.Windows.Forms.ComboBox

#Region "Main"

    ''' <summary>
    ''' A missing file throws before any state is set. A user whose role is too low gets a warning
    ''' and CanRun stays False, with no data source, no filter control and no Opened state.
    ''' </summary>
    Sub New(ByVal CurrentConnectionString As String, _
          ByVal CurrentDatabase As String, ByVal RepxFileName As String, ByVal CurrentUserSecurityRole As SecurityRoles, ByVal ProductMode As GallanexEnumorators.ProductMode)

        InitializeComponent()

        Me.RibbonControl1.SelectedPage = Me.RibbonPageRun

        Me.uiPanelFilterContainer.Dock = DockStyle.Fill
        Me.PrintControl1.Dock = DockStyle.Fill

        Me.mnu_Print.Enabled = True

        ' Checked before LoadLayout so that a missing file fails with its full path in the
        ' message.
        If Not File.Exists(RepxFileName) Then
            Throw New Exception("Report file does not exists: " & RepxFileName)
        End If

        Me.RepxFileName = RepxFileName
        Me.CurrentConnectionString = CurrentConnectionString
        Me.CurrentDatabase = CurrentDatabase
        Me.DisplayFilters = Me.DisplayFilters
        Me.CurrentUserSecurityRole = CurrentUserSecurityRole

        Me.ProductMode = ProductMode

        ' Preferences are kept under the user's Personal folder, keyed by the current database and
        ' the "RuntimeReports" section, so each database remembers its own choice.
        Me.PreferencesReportRuntime = New Preferences_View(Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Gallanex Impact V4\\Gallanex.Views.ReportRuntime\", "", Me.CurrentDatabase, "RuntimeReports", False, "")
        ' A stored "ASK" selects index 2, and a missing or unknown value falls to index 1, which
        ' FormClosing later writes back as "NEVER".
        Select Case Me.PreferencesReportRuntime.GetValue("RememberReportCriteria")
            Case "ALWAYS"
                Me.cboReportCriteria.SelectedIndex = 0
            Case "ASK"
                Me.cboReportCriteria.SelectedIndex = 2
            Case Else
                Me.cboReportCriteria.SelectedIndex = 1
        End Select

        Me.Text = "Report Run : " & JustFileNameNoExt(Me.RepxFileName)

        Me.Report = New Gallanex.ReportDesigner.XtraReportACT
        Me.Report.LoadLayout(Me.RepxFileName)
        Me.Report.ReportPath = RepxFileName
        Me.Report.CurrentDatabase = CurrentDatabase

        Me.txtScriptParameters.Text = Me.Report.ScriptParameters

        ' Uses a strict greater-than on the role values, so a user whose role equals the report's
        ' may run it.
        If Me.Report.SecurityRole > Me.CurrentUserSecurityRole Then
            MessageBox.Show("You can not run this report." & vbCr & vbCr _
                                   & "You need a higher security level.", "Impact Report Designer", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Me.CanRun = False
        Else
            Me.CanRun = True
            Me.Report.CurrentConnectionString = Me.CurrentConnectionString
            Try
                ' A failure here is caught and the constructor goes on to the filter setup, so the
                ' form still opens with the run page available.
                Me.Report.DataSource = GetDataSet(Me.CurrentConnectionString, Me.CurrentDatabase, Me.Report.ReportDataSet, Me.Report.QueryString, Me.Report.QueryTableName, True)
            Catch ex As Exception
                ' Matches on message text. A missing custom table gets an advice box. Any other
                ' error opens the error dialog, and the error is mailed only when the user answers
                ' Yes and the exception is an OleDbException.
                If ex.Message.ToString.Contains("table does not exist or has no fields.") Then
                    Dim myMessage As String
                    myMessage = "Cannot run the report at this time."
                    myMessage &= vbCr & vbCr & "REASON: " & ex.Message
                    myMessage &= vbCr & vbCr & "SOLUTION: Add the table template using Impact Suite or Impact Custom Tables Plus"
                    MessageBox.Show(myMessage, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    Dim frmError As frmErrorACTOLEDB
                    frmError = New frmErrorACTOLEDB(ex, Me.Report.QueryString)
                    If frmError.ShowDialog() = Windows.Forms.DialogResult.Yes AndAlso TypeOf ex Is System.Data.OleDb.OleDbException Then
                        Email.SendEmailviaOutLookSQL(CType(ex, System.Data.OleDb.OleDbException), Me.Report.QueryString)
                    End If
                End If
            End Try

            Dim filterWasCut As Boolean = False
            ' Keeps everything before the last "WHERE ", so "SELECT * FROM T WHERE A=1" becomes
            ' "SELECT * FROM T ". The search is case-sensitive, so a lowercase "where " is never
            ' cut.
            If Me.Report.QueryString.LastIndexOf("WHERE ") > -1 Then
                Me.Report.QueryString = Me.Report.QueryString.Substring(0, Me.Report.QueryString.LastIndexOf("WHERE "))
                filterWasCut = True
            End If

            ' The control receives this form and the working report; the loop below finds it again
            ' by matching ReportPath.
            Dim usrDatatables As New CustomControls.usrListDataTables(Me.CurrentConnectionString, Nothing, Me, Me.Report)
            Me.uiPanelFilterContainer.Controls.Add(usrDatatables)

            usrDatatables.BringToFront()

            ' This test passes after a cut, or when no "WHERE " remains anywhere in the query.
            ' In PrintReport, a query with an earlier "WHERE " still skips the filter refresh.
            If filterWasCut OrElse Me.Report.QueryString.LastIndexOf("WHERE ") <= -1 Then
                For Each ctr As Control In Me.uiPanelFilterContainer.Controls
                    If TypeOf ctr Is CustomControls.usrListDataTables Then
                        If CType(ctr, CustomControls.usrListDataTables).Report.ReportPath = Me.Report.ReportPath Then
                            CType(ctr, CustomControls.usrListDataTables).UpdateFilters()
                        End If
                    End If
                Next
            End If

            ' Reached only on the permitted path, so a refused report never reports itself as
            ' opened.
            Me.ReportState = DevExpress.XtraReports.UserDesigner.ReportState.Opened
        End If

    End Sub
    ''' <summary>
    ''' For ALWAYS and ASK, PrintReport("RememberFilters") builds the copy without printing and then
    ''' applies the save rule, which prompts the user for ASK. NEVER only stores the preference, and
    ''' the layout file is left untouched.
    ''' </summary>
    Private Sub me_FormClosing() Handles Me.FormClosing
        Try

            Dim myValue As String = Me.PreferencesReportRuntime.GetValue("RememberReportCriteria")
            Select Case Me.cboReportCriteria.SelectedIndex
                Case 0
                    Me.PreferencesReportRuntime.SetValue("RememberReportCriteria", "ALWAYS")
                    Me.PrintReport("RememberFilters")
                Case 2
                    Me.PreferencesReportRuntime.SetValue("RememberReportCriteria", "ASK")
                    Me.PrintReport("RememberFilters")
                Case Else
                    Me.PreferencesReportRuntime.SetValue("RememberReportCriteria", "NEVER")
            End Select

        Catch ex As Exception
            LogError.Write(ex, "PrintPreviewBarItem25_ItemClick")
        End Try
    End Sub

#End Region

#Region "Handlers"
    Private Sub PrintPreviewBarItem25_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnu_Close.ItemClick
        Try

            Me.Close()

        Catch ex As Exception
            LogError.Write(ex, "PrintPreviewBarItem25_ItemClick")
        End Try
    End Sub
    ''' <summary>
    ''' Both this and the close-preview button return to the run page, whose page-changing handler
    ''' restores the filter panels.
    ''' </summary>
    Private Sub mnu_Paramteres_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnu_Paramteres2.ItemClick
        Me.PrintRibbonController1.RibbonControl.SelectedPage = Me.RibbonPageRun
    End Sub
    Private Sub mnu_ClosePreview_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnu_ClosePreview.ItemClick
        Me.PrintRibbonController1.RibbonControl.SelectedPage = Me.RibbonPageRun
    End Sub
    ''' <summary>
    ''' Dispatches on the clicked item's Name. Preview only switches the ribbon page, and
    ''' RibbonControl_SelectedPageChanging then generates the preview.
    ''' </summary>
    Private Sub BarButtonItem2_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnu_Print.ItemClick, mnu_Preview.ItemClick, mnu_QuickPrint.ItemClick
        Try
            Select Case e.Item.Name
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
    Private Sub printingSystem_StartPrint(ByVal sender As Object, ByVal e As DevExpress.XtraPrinting.PrintDocumentEventArgs)
        Try

        Catch ex As Exception
            LogError.Write(ex, "printingSystem_StartPrint")
        End Try
    End Sub

#End Region

#Region "Handlers - CustomACT"
    ''' <summary>
    ''' Fires before the page switch, so each move to the preview page rebuilds the document from
    ''' the current filters and script parameters.
    ''' </summary>
    Private Sub RibbonControl_SelectedPageChanging(ByVal sender As Object, ByVal e As DevExpress.XtraBars.Ribbon.RibbonPageChangingEventArgs) Handles RibbonControl1.SelectedPageChanging
        Try
            Select Case e.Page.Name.ToUpper()
                Case "RibbonPageRun".ToUpper()
                    Me.uiPanelFilterContainer.Visible = True
                    Me.uiPanelScriptParameters.Visible = True
                    Me.PrintControl1.Visible = False
                    Me.RibbonStatusBar1.Visible = False

                Case "RibbonPagePreview".ToUpper()
                    Me.PrintReport("PrintPreview")
                    Me.uiPanelFilterContainer.Visible = False
                    Me.uiPanelScriptParameters.Visible = False
                    Me.PrintControl1.Visible = True
                    Me.RibbonStatusBar1.Visible = True

            End Select

        Catch ex As Exception
            LogError.Write(ex, "RibbonControl_SelectedPageChanging")
        End Try
    End Sub

#End Region

#Region "Printing"


    ''' <summary>
    ''' Each call loads a new copy of the layout, so printing never changes the working report that
    ''' holds the cut query and the data source. Only the copy is ever saved back to disk.
    ''' </summary>
    Private Sub PrintReport(ByVal PrintMethod As String)
        Dim SaveCriteria As Boolean
        Dim mSecondReport As Gallanex.ReportDesigner.XtraReportACT
        Dim tool As ReportPrintTool

        Try
            Cursor.Current = Cursors.WaitCursor


            mSecondReport = New Gallanex.ReportDesigner.XtraReportACT
            mSecondReport.LoadLayout(Me.RepxFileName)

            mSecondReport.ReportPath = Me.RepxFileName
            mSecondReport.CurrentDatabase = Me.CurrentDatabase

            mSecondReport.CurrentConnectionString = Me.CurrentConnectionString
            ' Filters are refreshed only when no "WHERE " remains in the working query.
            If Me.Report.QueryString.LastIndexOf("WHERE ") <= -1 Then
                For Each ctr As Control In Me.uiPanelFilterContainer.Controls
                    If TypeOf ctr Is CustomControls.usrListDataTables Then
                        If CType(ctr, CustomControls.usrListDataTables).Report.ReportPath = Me.Report.ReportPath Then
                            CType(ctr, CustomControls.usrListDataTables).UpdateFilters()
                        End If
                    End If
                Next

            End If

            Cursor.Current = Cursors.WaitCursor

            ' Copied after the filter refresh, so whatever the working report holds at this point
            ' is what gets printed and saved. The script parameters come from the text box, so
            ' edits made there take effect.
            mSecondReport.ReportDataSet = Me.Report.ReportDataSet
            mSecondReport.QueryString = Me.Report.QueryString
            mSecondReport.QueryFilterEditor = Me.Report.QueryFilterEditor
            mSecondReport.ScriptParameters = txtScriptParameters.Text

            tool = New ReportPrintTool(mSecondReport)

            ' Attached and removed within the same call, so repeated prints do not stack handlers
            ' on a printing system.
            AddHandler tool.PrintingSystem.StartPrint, AddressOf printingSystem_StartPrint
            tool.PrintingSystem.ShowPrintStatusDialog = False
            tool.PrintingSystem.ShowMarginsWarning = False
            ' Trial mode stamps a grey diagonal watermark at size 60 with transparency 150 on the
            ' 0 to 255 scale. Otherwise only the exact trial text is cleared, so a watermark the
            ' layout defines for itself is kept.
            If Me.ProductMode = GallanexEnumorators.ProductMode.Trial Then
                mSecondReport.Watermark.Text = "Impact Trial Mode"
                mSecondReport.Watermark.TextDirection = DevExpress.XtraPrinting.Drawing.DirectionMode.ForwardDiagonal
                mSecondReport.Watermark.Font = New System.Drawing.Font(Me.Report.Watermark.Font.FontFamily, 60)
                mSecondReport.Watermark.ForeColor = System.Drawing.Color.Gray
                mSecondReport.Watermark.TextTransparency = 150
                mSecondReport.Watermark.ShowBehind = False
            Else
                If mSecondReport.Watermark.Text = "Impact Trial Mode" Then
                    mSecondReport.Watermark.Text = String.Empty
                End If

            End If

            ' Upper-casing makes the method names case-insensitive; an unknown name prints nothing
            ' but still reaches the save step.
            Select Case PrintMethod.ToUpper()
                Case "RememberFilters".ToUpper()
                    ' No print required
                Case "PrintDialog".ToUpper()
                    tool.PrintDialog()
                Case "Print".ToUpper()
                    tool.Print()
                Case "PrintPreviewClose".ToUpper()
                    Me.PrintRibbonController1.RibbonControl.SelectedPage = Me.RibbonPagePreview

                    Me.uiPanelFilterContainer.Visible = True
                    Me.uiPanelScriptParameters.Visible = True
                    Me.PrintControl1.Visible = False

                Case "PrintPreview".ToUpper()
                    ' The preview control is bound to the copy's printing system before
                    ' CreateDocument, so the generated pages appear in it.
                    Me.PrintControl1.PrintingSystem = mSecondReport.PrintingSystem
                    mSecondReport.PrintingSystem.SetCommandVisibility(CType(1, DevExpress.XtraPrinting.PrintingSystemCommand), DevExpress.XtraPrinting.CommandVisibility.All)

                    mSecondReport.CreateDocument()

                    Me.uiPanelFilterContainer.Visible = False
                    Me.uiPanelScriptParameters.Visible = False
                    Me.PrintControl1.Visible = True
            End Select


            RemoveHandler tool.PrintingSystem.StartPrint, AddressOf printingSystem_StartPrint
            SaveCriteria = False
            ' With ASK the save depends on a case-sensitive match of "RememberFilters", so
            ' printing and previewing never prompt or save; only closing the form does.
            Select Case Me.cboReportCriteria.SelectedIndex
                Case 0
                    SaveCriteria = True
                Case 1
                    SaveCriteria = False
                Case 2
                    If PrintMethod = "RememberFilters" Then
                        If MessageBox.Show("Save report criteria?", "Report Runner", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                            SaveCriteria = True
                        End If
                    End If
            End Select

            If SaveCriteria Then
                ' Overwrites the source layout file with the copy, including its query, filter
                ' editor and script parameters.
                mSecondReport.SaveLayout(Me.RepxFileName)
            End If

            Me.mnu_Print.Enabled = True
        Catch ex As Exception
            LogError.Write(ex, "PrintReport")
            Me.mnu_Print.Enabled = True
            MessageBox.Show(ex.Message, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Draws five yellow 100 by 50 text bricks at x 10, stepping down 100 units each: for i from 0
    ''' to 4 the tops are at 0, 100, 200, 300 and 400, labelled "Item #1" to "Item #5".
    ''' </summary>
    Private Sub OnDocumentCreated(ByVal Sender As Object, ByVal e As CreateAreaEventArgs)
        Try

            Dim i As Integer
            For i = 0 To 4
                Dim tb As New TextBrick()
                tb.Text = "Item #" & (i + 1).ToString()
                tb.BackColor = System.Drawing.Color.Yellow
                With tb
                    .Rect = New RectangleF(10, (i * 100), 100, 50)
                    e.Graph.DrawBrick(tb, tb.Rect)
                End With
            Next i

        Catch ex As Exception
            LogError.Write(ex, "OnDocumentCreated")
        End Try
    End Sub

    ''' <summary>
    ''' Enumerates every brick with its page, sorts the pairs with BrickComparer, then adds one
    ''' bookmark node per TextBrick, using the brick's text as its label. Bricks of any other type
    ''' get no bookmark.
    ''' </summary>
    Private Sub CreateDocumentMap(ByVal document As Document)
        Try

            Dim pairs As New DevExpress.XtraPrinting.Native.BrickPagePairCollection()
            Dim en As New DevExpress.XtraPrinting.Native.DocumentBrickEnumerator(document)
            While en.MoveNext()
                pairs.Add(DevExpress.XtraPrinting.BrickPagePair.Create(en.Brick, en.Page))
            End While
            pairs.Sort(DevExpress.XtraPrinting.Native.BrickPagePairCollection.BrickComparer)

            For Each pair As DevExpress.XtraPrinting.BrickPagePair In pairs
                If Not TypeOf pair.Brick Is TextBrick Then Continue For
                Dim f As String = CType(pair.Brick, TextBrick).Text
                Dim node As New BookmarkNode(f, pair.Brick, pair.Page)
                document.BookmarkNodes.Add(node)
            Next pair

        Catch ex As Exception
            LogError.Write(ex, "CreateDocumentMap")
        End Try
    End Sub

#End Region

End Class
