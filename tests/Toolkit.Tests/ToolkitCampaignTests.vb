Imports System.IO
Imports System.Windows.Forms
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Toolkit
Imports Xunit

''' <summary>
''' The automation e-mail and campaign link dialogs on plain input (their OK buttons, as a user presses them) and the
''' SQL builder's Test on the connection string given.
''' </summary>
Public Class ToolkitCampaignTests

    ''' <summary>
    ''' OK with the send-limit box cleared (record manager chosen as recipient) asks for a limit and keeps the
    ''' dialog open, instead of an uncaught format error.
    ''' </summary>
    <Fact>
    Public Sub AutomationEmailOkWithAnEmptySendLimitAsksForOne()
        Dim App As Act.UI.ActApplication = DocEngineTests.LogOn()
        Using Dialog As New frmAutomationEmail(App, App.ActFramework, ACTData.ACTTableName.Contacts, "Contact", Nothing, Nothing)
            Dialog.Show()
            CType(CampaignTests.Part(Dialog, "chkRecordManager"), DevExpress.XtraEditors.CheckEdit).Checked = True
            CType(CampaignTests.Part(Dialog, "numAutoSendCount"), Control).Text = ""
            Dim Asked As Boolean = False
            ReportDataTests.OnWindow("MessageBoxForm", Sub(F)
                                                           Asked = True
                                                           F.Close()
                                                       End Sub)
            CType(CampaignTests.Part(Dialog, "uibtnOK"), Button).PerformClick()
            Assert.True(Asked)
            Assert.NotEqual(DialogResult.OK, Dialog.DialogResult)
        End Using
        App.Close()
    End Sub

    ''' <summary>
    ''' In plain-link mode (no WordPress site), OK with the text to show filled in closes the dialog with OK; no
    ''' sitemap is asked for. Run on a thread of its own, so the watcher that closes a refusal's message box ends with it:
    ''' the watcher starts once the dialog is shown, as a timer started on a thread without a window yet runs on the next
    ''' test's thread instead (Mono) and closes its message boxes.
    ''' </summary>
    <Fact>
    Public Sub PlainLinkOkReturnsOk()
        Dim App As Act.UI.ActApplication = DocEngineTests.LogOn()
        Dim Result As DialogResult = DialogResult.None
        Dim Failure As Exception = Nothing
        Dim Worker As New Threading.Thread(Sub()
                                               Try
                                                   Using Link As New frmCampaignLink(App, App.ActFramework, ACTData.ACTTableName.Contacts, "", False)
                                                       Link.Show()
                                                       ReportDataTests.OnWindow("MessageBoxForm", Sub(F) F.Close())
                                                       Link.innerLink = "See our offer"
                                                       CType(CampaignTests.Part(Link, "uiBtnWP"), Button).PerformClick()
                                                       Result = Link.DialogResult
                                                   End Using
                                               Catch ex As Exception
                                                   Failure = ex
                                               End Try
                                           End Sub)
        Worker.SetApartmentState(Threading.ApartmentState.STA)
        Worker.Start()
        Worker.Join()
        App.Close()
        Assert.Null(Failure)
        Assert.Equal(DialogResult.OK, Result)
    End Sub

    ''' <summary>
    ''' Test in the SQL builder runs the query on the ACT! OLE DB connection string in its box (another database than the
    ''' one logged on), and lists that database's rows.
    ''' </summary>
    <Fact>
    Public Sub BuildSqlTestRunsOnTheConnectionStringGiven()
        Dim App As Act.UI.ActApplication = DocEngineTests.LogOn()
        Dim Other As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N") & ".xml")
        File.WriteAllText(Other, File.ReadAllText(Path.Combine(Path.GetDirectoryName(GetType(ToolkitCampaignTests).Assembly.Location), "sample.xml")).Replace("<FullName>Lee Carter</FullName>", "<FullName>Lee Carter-Other</FullName>"))
        Dim Connection As String = "Provider=ACTOLEDB2.1;Data Source=" & Other & ";User ID=Alex Reed;Password="
        Using Builder As New frmBuildSQL(App, App.ActFramework, Connection, "SELECT CONTACT FROM CONTACT")
            Builder.Show()
            CType(CampaignTests.Part(Builder, "uiBtnTest"), Button).PerformClick()
            Dim Rows As DataTable = CType(CampaignTests.Part(Builder, "GridEXResultsQuery").DataSource, DataTable)
            Assert.Contains("Lee Carter-Other", Rows.Rows.Cast(Of DataRow).Select(Function(Row) Row(0).ToString()))
        End Using
        App.Close()
    End Sub

    ''' <summary>
    ''' The attachment dialog as the campaign editor's Attachment opens it: the saved template is selected when it is in the
    ''' template folder, and OK gives it back also when it is no longer there (as the editor's Save keeps it).
    ''' </summary>
    <Fact>
    Public Sub AttachmentDialogKeepsTheSavedTemplate()
        Dim App As Act.UI.ActApplication = DocEngineTests.LogOn()
        Dim Folder As String = Path.Combine(App.ActFramework.SupplementalFileManager.Workgroup.Path.ToString, "Gallanex", "Toolkit", "Contact")
        Directory.CreateDirectory(Folder)
        File.WriteAllText(Path.Combine(Folder, "Letter.DOC"), "")
        For Each Saved As String In {"Letter.DOC", "Old letter.DOC"}
            Using Dialog As New frmCampaignAttachFile(App, App.ActFramework, ACTData.ACTTableName.ACTContact)
                Dialog.TemplatesEmailAttachment = Saved
                Dialog.Show()
                Assert.Equal(Saved = "Letter.DOC", CampaignTests.Part(Dialog, "cboTemplatesEmailAttachment").SelectedItem IsNot Nothing)
                CType(CampaignTests.Part(Dialog, "uibtnOK"), Button).PerformClick()
                Assert.Equal(Saved, Dialog.TemplatesEmailAttachment)
            End Using
        Next
        App.Close()
    End Sub

End Class
