Imports System.Windows.Forms
Imports Xunit
Imports Word = Microsoft.Office.Interop.Word

''' <summary>
''' 053 CytaRo in Word: the add-in module, loaded by the Add-in Express host, puts an ACT! merge field
''' into the active document as a DOCVARIABLE field over a document variable.
''' </summary>
Public Class CytaRoTests

    <Fact>
    Public Sub AddFieldInsertsAMergeFieldIntoTheActiveDocument()
        Dim App As New Word.Application
        Dim Doc As Word.Document = App.Documents.Add()
        Dim Module1 As New CytaRo.AddinModule
        Module1.HostApplication = App

        Module1.addField(False, "STAGE", "Stage", "dbo.TBL_OPPORTUNITY", True)
        ' The same field again, under another display name, replaces its variable's text.
        Module1.addField(False, "STAGE", "Sales stage", "dbo.TBL_OPPORTUNITY", False)

        Assert.Equal(1, Doc.Variables.Count)
        Assert.Equal("<TBL_OPPORTUNITY.Sales stage>", Doc.Variables("[ACTFIELD]TBL_OPPORTUNITY.STAGE").Value)
        Assert.Equal(2, Doc.Fields.Count)
        Assert.Equal(Word.WdFieldType.wdFieldDocVariable, Doc.Fields(1).Type)
        Assert.Equal("<TBL_OPPORTUNITY.Sales stage>", Doc.Fields(2).Result.Text)
        Assert.Equal("Stage:" & vbTab, App.Selection.Text)
    End Sub

    ''' <summary>
    ''' 053 CytaRo in Outlook: the attach-to-opportunity window finds the contact whose business e-mail sent the mail;
    ''' Attach records the mail as one e-mail history of the opportunity chosen (the question after it answered No).
    ''' </summary>
    <Fact>
    Public Sub AttachWindowFindsTheSendersContactAndRecordsTheMailOnTheOpportunity()
        Dim Framework As New Act.Framework.ActFramework
        Framework.LogOn(Host.SampleCopy(), "Alex Reed", "")
        Dim Mail As New Microsoft.Office.Interop.Outlook.MailItem With {.SenderEmailAddress = "lee@example.org", .Subject = "Spring order"}
        Using Window As New CytaRo.frmAttachToOpportunity(Framework, Mail)
            Window.Show()
            Host.Pump(300)
            Assert.Equal("Lee Carter, Blue Harbor Foods", Host.Find(Window, "TextBox1").Text)
            Assert.True(CType(Host.Find(Window, "radShowContact"), RadioButton).Enabled)

            Dim Chosen As Act.Framework.Opportunities.Opportunity = CObj(Host.Find(Window, "UsrViewOpportunityList")).CurrentOpportunity
            Dim Steps As Timer = Host.OnWindows("MessageBox", DialogResult.No)
            CType(Host.Find(Window, "uiBtnAttach"), Button).PerformClick()
            Steps.Stop()
            Dim Histories As Act.Framework.Histories.HistoryList = Framework.Histories.GetHistories(Nothing, Chosen)
            Assert.Equal(1, Histories.Count)
            Assert.Equal("lee@example.org - Spring order", Histories(0).Regarding)
            Assert.Equal("Imported from OutLook", Histories(0).Details)
            Assert.Equal(New Act.Framework.Histories.HistoryType(Act.Framework.Histories.SystemHistoryType.EMail).ID, Histories(0).HistoryTypeID)
        End Using
    End Sub

End Class
