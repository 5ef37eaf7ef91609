' Edits the email settings (To, Cc, subject and HTML body) that belong to a report object.
' LoadReport copies the report's fields into the text boxes and the HTML editor, and SaveEmail
' writes them back to the same report, so LoadReport must run first. The To and Cc buttons open a
' user picker and add the chosen address to the matching box.
Imports Gallanex.Common.Reporting.Gallanex.ReportDesigner
Imports Gallanex.Common.Utilities

Public Class usrReportEmail
    Public Property Report As XtraReportACT
    Public Property CurrentPadFile As String = ""

    Sub New()
        InitializeComponent()
        HideToolbars()
    End Sub
    ''' <summary>
    ''' Hides editor toolbar items by their names in the editor's ToolStripItems collection, leaving
    ''' a reduced toolbar for writing the email body.
    ''' </summary>
    Private Sub HideToolbars()
        HideToolbar("tsbElementProperties")
        HideToolbar("tsbPrint")
        HideToolbar("tsbPrintPreview")
        HideToolbar("ToolStripSeparator2")
        HideToolbar("tsbUndo")
        HideToolbar("tsbRedo")
        HideToolbar("ToolStripSeparator1")
        HideToolbar("tsbCut")
        HideToolbar("tsbCopy")
        HideToolbar("tsbPaste")
        HideToolbar("ToolStripSeparator8")

        HideToolbar("tsbBold")
        HideToolbar("tsbItalic")
        HideToolbar("tsbUnderline")
        HideToolbar("tsbStrikeout")
        HideToolbar("tsbSuperscript")
        HideToolbar("tsbSubscript")

        HideToolbar("tsbPaste")
        HideToolbar("tsbPaste")
        HideToolbar("tsbPaste")

        HideToolbar("tsbAlignLeft")
        HideToolbar("tsbAlignCentre")
        HideToolbar("tsbAlignRight")
        HideToolbar("tsbAlignJustify")
        HideToolbar("ToolStripSeparator5")
    End Sub

    Private Sub HideToolbar(tbName As String)
        htmlEditControl1.ToolStripItems(tbName).Visible = False
    End Sub

    ''' <summary>
    ''' Keeps a reference to the report so that SaveEmail can later write the edited values back
    ''' into this same object.
    ''' </summary>
    Public Sub LoadReport(ByRef report As XtraReportACT, currentPadFile As String)
        Me.Report = report
        Me.CurrentPadFile = currentPadFile
        txtToCombined.Text = report.EmailTo
        txtCcCombined.Text = report.EmailCc
        txtEmailSubject.Text = report.EmailSubject
        PopulateHTMLEditor(report.EmailBody)
    End Sub

    ''' <summary>
    ''' Exceptions are logged and not rethrown, so the caller gets no signal if saving failed.
    ''' </summary>
    Public Sub SaveEmail()
        Try
            Report.EmailTo = txtToCombined.Text
            Report.EmailCc = txtCcCombined.Text
            Report.EmailSubject = txtEmailSubject.Text
            Report.EmailBody = htmlEditControl1.DocumentHTML()
        Catch ex As Exception
            LogError.Write(ex, "SaveReminder")
        End Try
    End Sub

    ''' <summary>
    ''' Loads only the text between the body tags. For
    ''' "&lt;html&gt;&lt;body&gt;Hi&lt;/body&gt;&lt;/html&gt;", startbody is 6 and justbody is 14,
    ''' so Substring(12, 2) gives "Hi"; the +6 skips past "&lt;body&gt;". With no match, the whole
    ''' string is used.
    ''' </summary>
    Private Sub PopulateHTMLEditor(emailBody As String)
        If emailBody.IndexOf("<body>", StringComparison.OrdinalIgnoreCase) > 0 Then
            Dim startbody As Integer = emailBody.IndexOf("<body>", StringComparison.OrdinalIgnoreCase)
            Dim justbody As Integer = emailBody.IndexOf("</body>", StringComparison.OrdinalIgnoreCase)
            htmlEditControl1.DocumentHTML = emailBody.Substring(startbody + 6, justbody - startbody - 6)
        Else
            htmlEditControl1.DocumentHTML = emailBody
        End If

        ' If the editor is empty after loading, a default greeting body is used.
        If htmlEditControl1.DocumentHTML = "" Then
            htmlEditControl1.DocumentHTML = "<html><html><p>Good Morning,</p><p>Here is your alert.</p><p>Thanks<br></body></html>"
        End If
    End Sub

    ''' <summary>
    ''' A semicolon is added only when the box already has text, so "a@x" plus a chosen "b@y"
    ''' becomes "a@x;b@y". Only a Yes result from the picker adds an address.
    ''' </summary>
    Private Sub btnTo_Click(sender As Object, e As EventArgs) Handles btnTo.Click
        Try
            Using frm As New frmSelectuser(Report.CurrentConnectionString)
                If frm.ShowDialog = DialogResult.Yes Then
                    txtToCombined.Text = txtToCombined.Text + IIf(txtToCombined.Text.Length > 0, ";", "") + frm.GetEmail()
                End If
            End Using
        Catch ex As Exception
            LogError.Write(ex, "btnTo_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Same steps as the To button, applied to the Cc box.
    ''' </summary>
    Private Sub btncc_Click(sender As Object, e As EventArgs) Handles btncc.Click
        Try
            Using frm As New frmSelectuser(Report.CurrentConnectionString)
                If frm.ShowDialog = DialogResult.Yes Then
                    txtCcCombined.Text = txtCcCombined.Text + IIf(txtCcCombined.Text.Length > 0, ";", "") + frm.GetEmail()
                End If
            End Using
        Catch ex As Exception
            LogError.Write(ex, "btncc_Click")
        End Try
    End Sub
End Class
