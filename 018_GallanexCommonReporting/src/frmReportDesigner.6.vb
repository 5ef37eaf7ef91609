' Builds the behavior behind a report designer form. It renders an ActiveQueryBuilder union
' sub-query as a TreeView outline, drives an HTML e-mail editor from ribbon buttons, and exports
' the current report to a temp file that is handed to an e-mail helper. LoadUnionSubQueryTree
' calls LoadFromGroupTree, which recurses through nested datasource groups, and it sorts ORDER BY
' items with CompareOrderByItems. SendEmail saves the report first, reloads the saved layout from
' ReportPath, builds the document, and then exports it according to the options control.
' MyMouseTargetService routes double-clicks on subreports to MySubreportMouseTarget, which opens
' the subreport in a new designer window that inherits the parent's database settings. PrinterInfo
' lists installed printers through PrinterApi, using a different info structure depending on the
' OS platform.
Imports DevExpress.XtraReports.UserDesigner
Imports DevExpress.XtraReports.UI
Imports DevExpress.Utils.Design
Imports DevExpress.XtraReports.Design
Imports DevExpress.XtraReports.Design.MouseTargets
Imports DevExpress.XtraEditors
Imports System.ComponentModel.Design
Imports DevExpress.XtraReports.UserDesigner.Native
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Data
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.Reporting.Gallanex.ReportDesigner
Imports System.Data.SqlClient

Partial Public Class frmReportDesigner
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Both user controls are read directly by SendEmail and the HTML ribbon handlers. They must be
    ''' assigned before those handlers run, or the member access throws a NullReferenceException.
    ''' </summary>
    Private WithEvents UsrReportOptions1 As usrReportOptions
    Private WithEvents usrReportEmail1 As usrReportEmail

#Region "Ribbon and DXEditor Stuff"
    ''' <summary>
    ''' Appends one heading node per clause under parent. "Fields" is always added, even when no
    ''' column is selected. FROM, WHERE, GROUP BY, HAVING and ORDER BY appear only when they have
    ''' content.
    ''' </summary>
    Private Sub LoadUnionSubQueryTree(ByVal parent As TreeNodeCollection, ByVal unionSubQuery As ActiveDatabaseSoftware.ActiveQueryBuilder.UnionSubQuery)
        Dim columnsNode As TreeNode = parent.Add("Fields")

        Dim criteriaList As ActiveDatabaseSoftware.ActiveQueryBuilder.CriteriaList = unionSubQuery.CriteriaList

        ' Only criteria with Select set become field nodes. An aggregate wraps the expression and
        ' a non-empty alias is appended after a space, so expression Amount with aggregate SUM and
        ' alias Total gives "SUM(Amount) Total".
        For i As Integer = 0 To criteriaList.Count - 1
            Dim criteria As ActiveDatabaseSoftware.ActiveQueryBuilder.CriteriaItem = criteriaList(i)
            If criteria.Select Then
                Dim str As String = criteria.ExpressionString

                If criteria.Aggregate IsNot Nothing Then
                    str = criteria.AggregateString & "(" & str & ")"
                End If

                If (Not String.IsNullOrEmpty(criteria.AliasString)) Then
                    str = str & " " & criteria.AliasString
                End If

                columnsNode.Nodes.Add(str)
            End If
        Next

        ' Tables

        If unionSubQuery.FromClause.Count > 0 Then
            columnsNode = parent.Add("FROM")
            LoadFromGroupTree(columnsNode.Nodes, unionSubQuery.FromClause)
        End If

        ' Where condition
        Dim criteriaCount As Integer = 0
        ' Each criteria row has its own ConditionCount, and the largest one sets how many
        ' condition columns exist. Each column index i is one OR branch, and the non-empty
        ' condition strings in that column are ANDed together.
        For i As Integer = 0 To criteriaList.Count - 1
            criteriaCount = System.Math.Max(criteriaList(i).ConditionCount, criteriaCount)
        Next

        If (criteriaCount > 0) Then
            Dim whereNode As TreeNode = parent.Add("WHERE")

            ' Example: criteria A has conditions ("> 5", "") and B has ("= 1", "= 2"). That gives
            ' OR node 0 with "AND A > 5" and "AND B = 1", and OR node 1 with only "AND B = 2". An
            ' OR node is created for every column, even one that holds no WHERE conditions.
            For i As Integer = 0 To criteriaCount - 1
                Dim orNode As TreeNode = whereNode.Nodes.Add("OR")

                For k As Integer = 0 To criteriaList.Count - 1
                    Dim criteria As ActiveDatabaseSoftware.ActiveQueryBuilder.CriteriaItem = criteriaList(k)

                    If (criteria.ConditionType = ActiveDatabaseSoftware.ActiveQueryBuilder.ConditionType.Where) AndAlso (Not String.IsNullOrEmpty(criteria.ConditionStrings(i))) Then
                        orNode.Nodes.Add("AND " & criteria.ExpressionString & " " & criteria.ConditionStrings(i))
                    End If
                Next
            Next
        End If

        ' Group by
        Dim groupCount As Integer = 0
        ' Counts grouped criteria only to decide whether the GROUP BY heading is added. The second
        ' loop then lists their expressions in criteria order.
        For i As Integer = 0 To criteriaList.Count - 1
            If criteriaList(i).Grouping Then
                groupCount += 1
            End If
        Next

        If (groupCount > 0) Then
            Dim groupNode As TreeNode = parent.Add("GROUP BY")
            For i = 0 To criteriaList.Count - 1
                If criteriaList(i).Grouping Then
                    groupNode.Nodes.Add(criteriaList(i).ExpressionString)
                End If
            Next
        End If

        ' Having
        Dim havingCount As Integer = 0
        ' The HAVING count scans the same condition columns as WHERE, but only to decide whether
        ' the HAVING heading appears at all.
        For i As Integer = 0 To criteriaCount - 1
            For k As Integer = 0 To criteriaList.Count - 1
                Dim criteria As ActiveDatabaseSoftware.ActiveQueryBuilder.CriteriaItem = criteriaList(k)
                If (criteria.ConditionType = ActiveDatabaseSoftware.ActiveQueryBuilder.ConditionType.Having) AndAlso (Not String.IsNullOrEmpty(criteria.ConditionStrings(i))) Then
                    havingCount += 1
                End If
            Next
        Next

        If (havingCount > 0) Then
            Dim havingNode As TreeNode = parent.Add("HAVING")
            For i = 0 To criteriaCount - 1
                ' The OR node is created detached and attached only if it received a condition, so
                ' columns without HAVING conditions leave no empty branch.
                Dim orNode As TreeNode = New TreeNode("OR")

                For k As Integer = 0 To criteriaList.Count - 1
                    Dim criteria As ActiveDatabaseSoftware.ActiveQueryBuilder.CriteriaItem = criteriaList(k)
                    If (criteria.ConditionType = ActiveDatabaseSoftware.ActiveQueryBuilder.ConditionType.Having) AndAlso (Not String.IsNullOrEmpty(criteria.ConditionStrings(i))) Then
                        orNode.Nodes.Add("AND " & criteria.ExpressionString & " " & criteria.ConditionStrings(i))
                    End If
                Next

                If (orNode.Nodes.Count > 0) Then
                    havingNode.Nodes.Add(orNode)
                End If
            Next
        End If

        ' Order by
        Dim sortDataList As New List(Of ActiveDatabaseSoftware.ActiveQueryBuilder.CriteriaItem)()

        ' Collects every criteria row with a sort order, sorts them ascending by SortOrder and
        ' renders each as expression plus sort type. Name with SortOrder 2 and Date with SortOrder
        ' 1 therefore list Date first.
        For i As Integer = 0 To criteriaList.Count - 1
            If Not String.IsNullOrEmpty(criteriaList(i).SortOrderString) Then
                sortDataList.Add(criteriaList(i))
            End If
        Next

        If (sortDataList.Count > 0) Then
            sortDataList.Sort(AddressOf CompareOrderByItems)
            Dim sortNode As TreeNode = parent.Add("ORDER BY")

            For i As Integer = 0 To sortDataList.Count - 1
                Dim str As String = sortDataList(i).ExpressionString & " " & sortDataList(i).SortTypeString
                sortNode.Nodes.Add(str)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Flattens nested datasource groups into the same parent collection, so datasources from every
    ''' nesting level appear side by side. Each non-group item is rendered as SQL through
    ''' GetResultSQL.
    ''' </summary>
    Private Sub LoadFromGroupTree(ByVal parent As TreeNodeCollection, ByVal group As ActiveDatabaseSoftware.ActiveQueryBuilder.DatasourceGroup)
        For i As Integer = 0 To group.Count - 1
            If TypeOf group(i) Is ActiveDatabaseSoftware.ActiveQueryBuilder.DatasourceGroup Then
                LoadFromGroupTree(parent, TryCast(group(i), ActiveDatabaseSoftware.ActiveQueryBuilder.DatasourceGroup))
            Else
                Dim queryContext As ActiveDatabaseSoftware.ActiveQueryBuilder.ControlOwner = TryCast(group(i), ActiveDatabaseSoftware.ActiveQueryBuilder.ControlOwner)
                parent.Add(queryContext.GetResultSQL(queryContext.SQLContext.SQLBuilderExpressionForServer))
            End If
        Next

        If TypeOf group Is ActiveDatabaseSoftware.ActiveQueryBuilder.DatasourceGroup Then
            ' Each group level that has links adds its own LINKS node, so nested groups can
            ' produce several LINKS nodes, each following the datasources it was emitted with.
            If group.LinkCount > 0 Then
                Dim linksNode As TreeNode = parent.Add("LINKS")

                For i As Integer = 0 To group.LinkCount - 1
                    Dim linkStr As String

                    ' The join keyword comes from the two link sides. Both inner gives INNER JOIN,
                    ' only the left inner gives RIGHT JOIN, only the right inner gives LEFT JOIN,
                    ' and neither inner gives FULL JOIN. The link expression's SQL is then
                    ' appended.
                    If group.Links(i).LeftType = ActiveDatabaseSoftware.ActiveQueryBuilder.LinkSideType.Inner Then
                        If group.Links(i).RightType = ActiveDatabaseSoftware.ActiveQueryBuilder.LinkSideType.Inner Then
                            linkStr = "INNER JOIN"
                        Else
                            linkStr = "RIGHT JOIN"
                        End If
                    ElseIf group.Links(i).RightType = ActiveDatabaseSoftware.ActiveQueryBuilder.LinkSideType.Inner Then
                        linkStr = "LEFT JOIN"
                    Else
                        linkStr = "FULL JOIN"
                    End If

                    linkStr = linkStr & " " & group.Links(i).LinkExpression.SimpleSQL(group.SQLContext.SQLBuilderExpressionForServer)

                    linksNode.Nodes.Add(linkStr)
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Three-way comparison on SortOrder for List.Sort. Ties return 0, and List.Sort is not stable,
    ''' so items with equal SortOrder may come out in any order.
    ''' </summary>
    Private Shared Function CompareOrderByItems(ByVal x As ActiveDatabaseSoftware.ActiveQueryBuilder.CriteriaItem, ByVal y As ActiveDatabaseSoftware.ActiveQueryBuilder.CriteriaItem) As Integer
        If (x.SortOrder > y.SortOrder) Then
            Return 1
        ElseIf (x.SortOrder < y.SortOrder) Then
            Return -1
        Else
            Return 0
        End If
    End Function

#End Region

#Region "Shared Code"

    '''<summary>
    ''' Execute the external program.
    '''</summary>
    '''<param name="ProcessPath" > Full Path to the file.exe.</param>
    '''<param name ="ArgumentString"> the command line parameters. Pass in empty string if no params.</param>
    Public Sub ShellandWait(ByVal ProcessPath As String, ByVal ArgumentString As String)

        ' Starts the program and blocks the calling thread until it exits. When called from the UI
        ' thread, the form does not respond meanwhile.
        Dim startInfo As New ProcessStartInfo()
        startInfo.CreateNoWindow = False
        ' With UseShellExecute False, FileName has to name an executable directly rather than a
        ' document opened through its file association.
        startInfo.UseShellExecute = False
        startInfo.FileName = ProcessPath
        startInfo.WindowStyle = ProcessWindowStyle.Hidden

        ' The whole argument string is wrapped in double quotes, so the program receives it as a
        ' single argument even when it contains spaces.
        startInfo.Arguments = Chr(34) & ArgumentString & Chr(34)
        Try
            Using exeProcess As Process = Process.Start(startInfo)
                exeProcess.WaitForExit()
            End Using
        Catch
            'Alert user on error.
            MessageBox.Show("Could not start process " & ProcessPath, "Error")
        End Try
    End Sub


#End Region

#Region "Ribbon Item Click Events"

    'Home
    Private Sub bbAlignLeft_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbHTMLLeft.ItemClick
        ' The HTML ribbon handlers in this region forward straight to the e-mail editor control
        ' hosted in usrReportEmail1.
        usrReportEmail1.htmlEditControl1.Justify_Left()
    End Sub
    Private Sub bbAlignCenter_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbHTMLCenter.ItemClick
        usrReportEmail1.htmlEditControl1.Justify_Center()
    End Sub
    Private Sub bbAlignRight_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbHTMLRitgh.ItemClick
        usrReportEmail1.htmlEditControl1.Justify_Right()
    End Sub
    Private Sub bbAlignJustify_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbHTMLJustify.ItemClick
        usrReportEmail1.htmlEditControl1.Justify_Full()
    End Sub
    Private Sub bbFontBold_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbHTMLBold.ItemClick
        usrReportEmail1.htmlEditControl1.bold_document()
    End Sub
    Private Sub bbFontItalic_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbHTMLItalic.ItemClick
        usrReportEmail1.htmlEditControl1.Italic_document()
    End Sub
    Private Sub bbFontUnderline_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbHTMLUnderline.ItemClick
        usrReportEmail1.htmlEditControl1.Underline_document()
    End Sub
    Private Sub bbSpel_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbHTMLSpelling.ItemClick
        ' The completion message appears once SpellCheckDocument returns, whatever the check
        ' found.
        usrReportEmail1.htmlEditControl1.SpellCheckDocument(True)
        MessageBox.Show("Spell CHeck complete.", "Impact")
    End Sub

    'Insert
    Private Sub bbInsertImage_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbHTMLInsertImage.ItemClick
        ImageEmbed()
    End Sub
    ''' <summary>
    ''' Lets the user pick an image, rejects files over the size limit, and inserts an img element
    ''' whose src is a base64 data URI, so the picture travels inside the HTML.
    ''' </summary>
    Private Sub ImageEmbed()
        Dim OpenFileDlg As New OpenFileDialog
        Dim Image64 As String
        Try
            ' Initialize the OpenFileDialog to look for image files.
            Dim ReportsFolder = Application.StartupPath & "\Plugins\Gallanex Computing\CustomViewIcons\"
            OpenFileDlg.InitialDirectory = ReportsFolder
            OpenFileDlg.Filter = "Image Files|*.jpg;*.jpeg;*.png;*.gif;*.bmp|All files (*.*)|*.*"
            OpenFileDlg.FilterIndex = 1
            OpenFileDlg.RestoreDirectory = True
            Dim chosenFile As String
            If OpenFileDlg.ShowDialog() = DialogResult.OK Then
                chosenFile = OpenFileDlg.FileName
                Dim fInfo As New System.IO.FileInfo(chosenFile)
                ' 131072 bytes is 128 × 1024, which matches the 128Kb in the message. Larger files
                ' stop here before being read. The Return still runs the Finally block, so the
                ' dialog is disposed.
                If fInfo.Length > 131072 Then
                    MessageBox.Show("This editor limits file sizes to those below 128Kb. It is not " &
              "recommended to embed files larger than 32K. Please " &
              "select another file.", "Impact")

                    Return
                End If

                ' Base64 grows the data by about a third, so a file at the 131072-byte limit
                ' becomes a 174764-character attribute value.
                Image64 = Base64fromImage(chosenFile)
                ' The MIME subtype is the extension without its dot, so photo.png gives
                ' "data:image/png;base64,...". A file with no extension gives an empty subtype.
                usrReportEmail1.htmlEditControl1.InsertHTMLElement("img").SetAttribute("src", "data:image/" & fInfo.Extension.TrimStart("."c) & ";base64," & Image64)
            End If
        Finally
            If OpenFileDlg IsNot Nothing Then
                OpenFileDlg.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Reads the whole file into memory and encodes it. The bytes are not checked for being an
    ''' image, so any selected file, including one picked under "All files", is embedded.
    ''' </summary>
    Private Function Base64fromImage(ImagePath As String) As String
        Dim ImageByteArray As Byte()
        ImageByteArray = System.IO.File.ReadAllBytes(ImagePath)
        Dim ImageString As String
        ImageString = Convert.ToBase64String(ImageByteArray)
        Return ImageString
    End Function
    Private Sub bbHTMLName_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbHTMLName.ItemClick
        MessageBox.Show("bbHTMLName_ItemClick")

    End Sub

    'Mail
    Private Sub bbHTMLShowCode_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbHTMLShowCode.ItemClick
        ' Each click flips the editor between its code view and its design view.
        usrReportEmail1.htmlEditControl1.InCodeView = Not usrReportEmail1.htmlEditControl1.InCodeView
    End Sub
    Private Sub bbHTMLPreview_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbHTMLPreview.ItemClick
        SendEmail(True)
    End Sub
    Private Sub bbpreviewEmail_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        SendEmail(True)
    End Sub
    Private Sub bbHTMLAttachFile_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbHTMLAttachFile.ItemClick
        MessageBox.Show("bbHTMLAttachFile_ItemClick")
    End Sub
    Private Sub bbHTMLInsertField_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbHTMLInsertField.ItemClick
        MessageBox.Show("bbHTMLInsertField_ItemClick")
    End Sub
    Private Sub SendEmail(preview As Boolean)
        Try
            Dim tempDoc As HtmlDocument = usrReportEmail1.htmlEditControl1.DocumentClone

            Dim doc As HtmlDocument = tempDoc

            Dim EmailSubject As String = usrReportEmail1.txtEmailSubject.Text
            ' CSSText is placed inside the opening body tag, so it is treated as attribute text,
            ' such as a style attribute, rather than as a stylesheet.
            Dim EmailBody As String = "<body " & usrReportEmail1.htmlEditControl1.CSSText & ">" & doc.Body.InnerHtml & "</body>"

            Dim TempReportName As String 'In TEMP

            ' Saving runs before LoadLayout reads Report.ReportPath, so the exported file reflects
            ' the designer's current edits rather than the last saved layout.
            SaveReport() 'Save report before sending email
            Dim emailReport As New XtraReportACT
            emailReport.LoadLayout(Me.Report.ReportPath)
            emailReport.CreateDocument()


            'Generate report here in the correct report type
            TempReportName = Environ("Temp") & "\" & Me.Report.DisplayName & ".pdf"
            Dim printTool As DevExpress.XtraReports.UI.ReportPrintTool = Nothing
            printTool = New DevExpress.XtraReports.UI.ReportPrintTool(emailReport, False)
            ' Turning off the print-status dialog and the margins warning lets the export run
            ' without prompting the user.
            printTool.PrintingSystem.ShowPrintStatusDialog = False
            printTool.PrintingSystem.ShowMarginsWarning = False

            Dim AttachmentFilePathandName As String

            ' In as-body mode the report is exported to HTML and the file's full text replaces the
            ' body built from the editor above. The attachment path is then cleared further down.
            If UsrReportOptions1.EMAILRadAsBody.Checked = True Then
                TempReportName = Environ("Temp") & "\" & Me.Report.DisplayName & ".html"
                Dim options3 As New DevExpress.XtraPrinting.HtmlExportOptions()
                options3.CharacterSet = "Unicode (UTF-8)"
                options3.EmbedImagesInHTML = False
                options3.ExportMode = DevExpress.XtraPrinting.HtmlExportMode.SingleFile
                options3.RemoveSecondarySymbols = False
                options3.Title = Me.Report.DisplayName
                options3.PageBorderColor = System.Drawing.Color.Gray
                options3.PageBorderWidth = 1
                printTool.PrintingSystem.ExportToHtml(TempReportName, options3)

                Dim reader As New System.IO.StreamReader(TempReportName)
                EmailBody = reader.ReadToEnd
                reader.Close()
            Else
                ' Output type follows the combo index: 0 is PDF, 1 is XLSX and 2 is HTML. Any
                ' other index, including -1 when nothing is selected, shows a message and returns
                ' without sending, although the report has already been saved.
                Select Case UsrReportOptions1.cboOutputTypes.SelectedIndex
                    Case 0 'Pdf
                        TempReportName = Environ("Temp") & "\" & Me.Report.DisplayName & ".pdf"
                        'call Pdf Export code ..


                        Dim options As New DevExpress.XtraPrinting.PdfExportOptions()
                        options.Compressed = True
                        options.ConvertImagesToJpeg = True
                        options.DocumentOptions.Application = "Impact" 'Default
                        options.DocumentOptions.Author = "Me.ReportAuthor"
                        options.DocumentOptions.Keywords = "DocumentOptions.Keywords" 'Default
                        options.DocumentOptions.Subject = "DocumentOptions.Subject" 'Default
                        options.DocumentOptions.Title = "DocumentOptions.Title" 'Defualt
                        options.ImageQuality = DevExpress.XtraPrinting.PdfJpegImageQuality.Highest 'Default
                        options.NeverEmbeddedFonts = "Tahoma;Courier New" 'Default
                        options.PasswordSecurityOptions.OpenPassword = "" 'Default
                        options.PasswordSecurityOptions.PermissionsPassword = ""
                        options.PageRange = ""
                        printTool.PrintingSystem.ExportToPdf(TempReportName, options)

                    Case 1 ' Excell
                        TempReportName = Environ("Temp") & "\" & Me.Report.DisplayName & ".xlsx"

                        Dim options2 As New DevExpress.XtraPrinting.XlsExportOptions()
                        options2.ExportHyperlinks = True 'Default
                        options2.ExportMode = DevExpress.XtraPrinting.XlsExportMode.SingleFile
                        options2.SheetName = "Sheet" 'Default
                        options2.ShowGridLines = False 'Default
                        options2.Suppress256ColumnsWarning = True 'Default
                        options2.Suppress65536RowsWarning = True 'Default
                        options2.TextExportMode = DevExpress.XtraPrinting.TextExportMode.Text 'Default
                        ' The XLSX export is given its own options object, which names the sheet
                        ' "report1".
                        printTool.PrintingSystem.ExportToXlsx(TempReportName, New DevExpress.XtraPrinting.XlsxExportOptions() With {.SheetName = "report1"})

                    Case 2 'Html
                        TempReportName = Environ("Temp") & "\" & Me.Report.DisplayName & ".HTML"
                        Dim options3 As New DevExpress.XtraPrinting.HtmlExportOptions()
                        options3.CharacterSet = "Unicode (UTF-8)"
                        options3.EmbedImagesInHTML = False
                        options3.ExportMode = DevExpress.XtraPrinting.HtmlExportMode.SingleFile
                        options3.RemoveSecondarySymbols = False
                        options3.Title = Me.Report.DisplayName
                        options3.PageBorderColor = System.Drawing.Color.Gray
                        options3.PageBorderWidth = 1
                        printTool.PrintingSystem.ExportToHtml(TempReportName, options3)
                    Case Else
                        MessageBox.Show("Unsupported file type", "IMpact")
                        Return
                End Select
            End If

            ' In attachment mode the exported file is attached. In as-body mode the path is
            ' emptied, so the exported HTML is sent only as the body.
            AttachmentFilePathandName = TempReportName
            If (UsrReportOptions1.EMAILRadAsBody.Checked = True) Then AttachmentFilePathandName = ""

            ' When the subject box is empty, the report's display name is used as the subject.
            Email.SendEmailviaOutLook("", "", EmailBody, If(EmailSubject <> String.Empty, EmailSubject, Me.Report.DisplayName), False, False, False, AttachmentFilePathandName, True)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try


    End Sub
    Private Sub btnToSendNow_Click(sender As Object, e As EventArgs) Handles btnToSendNow.Click
        ' Send Now shares the same export and send path as the preview buttons but passes False.
        SendEmail(False)
    End Sub
    Private Sub btnTo_Click(sender As Object, e As EventArgs) Handles btnTo.Click
    End Sub
    Private Sub btncc_Click(sender As Object, e As EventArgs) Handles btncc.Click
    End Sub

    'Report
    Private Sub bbSaveAndCLose_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        SaveAndClose()
    End Sub
    Private Sub bbSaveandCloseReminders_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        SaveAndClose()
    End Sub
    ''' <summary>
    ''' UpdateReport runs outside the Try, so its exceptions reach the caller, while save errors are
    ''' only logged and leave the form open. With no report and a non-null HostFramework, nothing is
    ''' saved, but the form still closes with DialogResult.Yes.
    ''' </summary>
    Private Sub SaveAndClose()
        UpdateReport()
        Try
            If Me.Report Is Nothing Then
                If HostFramework Is Nothing Then
                    SaveQuery()
                Else

                End If
            Else
                SaveReport()
            End If

            Me.DialogResult = System.Windows.Forms.DialogResult.Yes
            Me.Close()
        Catch ex As Exception
            LogError.Write(ex, "SaveReport")
        End Try
    End Sub
    Private Sub SyntaxEditorControl1_TextChanged(sender As Object, e As EventArgs) Handles SyntaxEditorControl1.TextChanged
        Dim sel As String = ""
    End Sub
    Private Sub bbSaveData_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        ' Same update-then-save order as SaveAndClose, without closing. Exceptions from either
        ' call are not caught here.
        UpdateReport()
        SaveReport()
    End Sub
    Private Sub bbpLookup_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        ' Forwards the report's query text to TextClicked subscribers. Me.Report must be set, or
        ' this line throws.
        Dim selectCommand As String = Me.Report.QueryString
        RaiseEvent TextClicked(Me, New TextEventArgs(selectCommand))
    End Sub


#End Region

#Region "Designer Helpers"
    ''' <summary>
    ''' Supplies a custom mouse target for subreport controls and defers to the base service for
    ''' every other control.
    ''' </summary>
    Public Class MyMouseTargetService
        Inherits MouseTargetService
        ' Fields
        Private dict As New Dictionary(Of XRControl, IMouseTarget)()
        Private provider As IServiceProvider

        ' Methods
        Public Sub New(ByVal servProvider As IServiceProvider)
            MyBase.New(servProvider)
            provider = servProvider
        End Sub

        Public Overrides Function GetMouseTarget(ByVal control As XRControl) As IMouseTarget
            If TypeOf control Is XRSubreport Then
                ' Targets are cached per control, so repeated lookups return the same instance.
                ' Entries are never removed and live as long as the service.
                If Not dict.ContainsKey(control) Then
                    dict.Add(control, New MySubreportMouseTarget(control, provider))
                End If
                Return dict(control)
            Else
                Return MyBase.GetMouseTarget(control)
            End If
        End Function
    End Class

    Public Class MySubreportMouseTarget
        Inherits SubreportMouseTarget

        Public Sub New(ByVal reportControl As XRControl, ByVal servProvider As IServiceProvider)
            MyBase.New(reportControl, servProvider)
        End Sub

        ''' <summary>
        ''' Replaces the base double-click action, because MyBase.HandleDoubleClick is not called.
        ''' The subreport's layout is loaded from ReportSourceUrl into a new designer. The root
        ''' report must be an XtraReportACT so its database and connection string can be copied.
        ''' </summary>
        Public Overrides Sub HandleDoubleClick(ByVal sender As Object, ByVal e As BandMouseEventArgs)
            Try
                Dim subReport As New XtraReportACT
                subReport.LoadLayout(CType(MyBase.XRControl, XRSubreport).ReportSourceUrl)
                subReport.ReportPath = CType(MyBase.XRControl, XRSubreport).ReportSourceUrl
                subReport.CurrentDatabase = TryCast(MyBase.RootReport, XtraReportACT).CurrentDatabase
                subReport.CurrentConnectionString = TryCast(MyBase.RootReport, XtraReportACT).CurrentConnectionString
                Dim subReportDesigner As New frmReportDesigner(subReport, Data.SecurityRoles.AllUsers, GallanexEnumorators.ProductMode.Act, False, String.Empty, String.Empty, True, GallanexEnumorators.AutomationType.Manual)
                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                ' Show is non-modal, so this handler returns at once and the new designer runs
                ' alongside the parent. Errors while loading are logged, not shown.
                subReportDesigner.Show()
            Catch ex As Exception
                LogError.Write(ex, "LoadRepxFile:ribbonForm")
            End Try
        End Sub
    End Class

    ''' <summary>
    ''' Claims the SaveFile, SaveFileAs and Closing designer commands.
    ''' </summary>
    Public Class SaveCommandHandler
        Implements ICommandHandler
        ' Fields
        Private panel As XRDesignPanel
        Private CurrentReportsFolder As String
        Private FilterControlContainer As DevExpress.XtraBars.Docking.ControlContainer

        ' Methods
        Public Sub New(ByVal panel As XRDesignPanel, ByVal CurrentReportsFolder As String, ByVal FilterControlContainer As DevExpress.XtraBars.Docking.ControlContainer)
            Me.panel = panel
            Me.CurrentReportsFolder = CurrentReportsFolder
            Me.FilterControlContainer = FilterControlContainer
        End Sub

        Public Overridable Overloads Sub HandleCommand(ByVal command As ReportCommand, ByVal args() As Object, ByRef handled As Boolean)
            ' For any other command, handled is left unchanged so the caller's value stands.
            If Not Me.CanHandleCommand(command) Then
                Return
            End If
            ' SaveReport as shown always returns True, so every claimed command ends with handled
            ' set to True.
            If Me.SaveReport Then
                handled = True
            Else
                handled = False
            End If
        End Sub

        Public Overridable Overloads Function CanHandleCommand(ByVal command As ReportCommand) As Boolean
            Return ((command = ReportCommand.SaveFile) OrElse (command = ReportCommand.SaveFileAs) OrElse (command = ReportCommand.Closing))
        End Function

        Private Function SaveReport() As Boolean 'Return True in case of save
            Return True
        End Function


        Public Overloads Function CanHandleCommand(ByVal command As ReportCommand, ByRef useNextHandler As Boolean) As Boolean Implements ICommandHandler.CanHandleCommand

        End Function

        Overloads Sub HandleCommand(ByVal command As ReportCommand, ByVal args() As Object) Implements ICommandHandler.HandleCommand

        End Sub


    End Class

    Public Class TextEventArgs
        Inherits EventArgs

        Public ReadOnly Property SelectCommand As String

        Public Sub New(ByVal value As String)
            ' The read-only auto-property has no setter, so the constructor assigns its
            ' compiler-generated backing field directly.
            _SelectCommand = value
        End Sub
    End Class

#End Region

End Class

#Region "To Be Used to BE inheritted"
    ' Simple object to assist the retrieval of printer information
    Public Class PrinterInfo
        ''' <summary>
        ''' One printer's name, whether it is the default printer and whether it is a network
        ''' printer. The fields are filled by InstalledPrinters.
        ''' </summary>
        Public Name As String
        Public IsDefault As Boolean
        Public IsNetwork As Boolean

        ' Return an array of available printers
        Public Shared ReadOnly Property InstalledPrinters() As PrinterInfo()
            Get
                ' The list is rebuilt on every property access, so each read enumerates the
                ' printers again.
                Dim list As New ArrayList()

                ' Find out installed printers
                Dim p As Integer = Environment.OSVersion.Platform
                ' On the NT platform, PRINTER_INFO_4 is enumerated over local and connected
                ' printers. Elsewhere, PRINTER_INFO_5 is enumerated over local printers only.
                If (p = PlatformID.Win32NT) Then
                    ' Get printer flags
                    Dim deflt As String = PrinterApi.GetDefPrinter()

                    ' Enumerate using PrinterApi.PRINTER_INFO_4
                    Dim ppi4() As PrinterApi.PRINTER_INFO_4 = PrinterApi.EnumInfo4(PrinterApi.PrinterEnumFlags.PRINTER_ENUM_LOCAL Or PrinterApi.PrinterEnumFlags.PRINTER_ENUM_CONNECTIONS)
                    For Each pi4 As PrinterApi.PRINTER_INFO_4 In ppi4
                        ' Create new printer object
                        Dim printer As New PrinterInfo()

                        ' Set up values
                        printer.Name = pi4.PrinterName
                        ' Under NT the default printer is found by comparing names with
                        ' GetDefPrinter's result. Object.Equals compares the two strings by value
                        ' and is case-sensitive.
                        printer.IsDefault = Object.Equals(pi4.PrinterName, deflt)
                        ' A printer counts as networked when the network attribute bit is set. For
                        ' example, attributes with only that bit set give a non-zero AND result
                        ' and therefore True.
                        printer.IsNetwork = (pi4.Attributes And PrinterApi.PRINTER_ATTRIBUTE_NETWORK) > 0

                        ' Add to the list of available printers
                        list.Add(printer)
                    Next
                Else
                    ' Enumerate using PrinterApi.PRINTER_INFO_5
                    Dim ppi5() As PrinterApi.PRINTER_INFO_5 = PrinterApi.EnumInfo5(PrinterApi.PrinterEnumFlags.PRINTER_ENUM_LOCAL)
                    For Each pi5 As PrinterApi.PRINTER_INFO_5 In ppi5
                        ' Create new printer object
                        Dim printer As New PrinterInfo()

                        ' Set up values
                        printer.Name = pi5.PrinterName
                        ' On non-NT platforms, the default printer is taken from the default
                        ' attribute bit instead of a name comparison.
                        printer.IsDefault = (pi5.Attributes And PrinterApi.PRINTER_ATTRIBUTE_DEFAULT) > 0
                        printer.IsNetwork = (pi5.Attributes And PrinterApi.PRINTER_ATTRIBUTE_NETWORK) > 0

                        ' Add to the list of available printers
                        list.Add(printer)
                    Next
                End If

                ' ToArray with the element type turns the untyped ArrayList into a PrinterInfo
                ' array in enumeration order.
                Return DirectCast(list.ToArray(GetType(PrinterInfo)), PrinterInfo())
            End Get
        End Property
    End Class

#End Region
