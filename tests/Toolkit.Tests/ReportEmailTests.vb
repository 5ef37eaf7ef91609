Imports System.IO
Imports Gallanex.Common.Reporting
Imports Xunit

Public Class ReportEmailTests

    ''' <summary>
    ''' A report sent by e-mail through Outlook (the Outlook stand-in): the message carries the
    ''' address, subject and body; of the attachment list, the files that exist are attached and a
    ''' missing one is skipped without stopping the message.
    ''' </summary>
    <Fact>
    Public Sub ReportIsMailedWithTheExistingAttachments()
        Dim folder As String = Path.Combine(Path.GetTempPath(), "tk-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Dim report As String = Path.Combine(folder, "Sales report.pdf")
        File.WriteAllText(report, "report")
        Dim missing As String = Path.Combine(folder, "missing.pdf")

        Dim sentBefore As Integer = Microsoft.Office.Interop.Outlook.MailItem.SentItems.Count
        Dim ok As Boolean = Email.SendEmailviaOutLook("alex@example.com", "", "<b>Monthly sales</b>", "Sales report", False, False, False, """" & report & """,""" & missing & """", False)

        Assert.True(ok)
        Dim mail = Microsoft.Office.Interop.Outlook.MailItem.SentItems(sentBefore)
        Assert.Equal("alex@example.com", mail.To)
        Assert.Equal("Sales report", mail.Subject)
        Assert.Equal("<b>Monthly sales</b>", mail.HTMLBody)
        Assert.Equal(1, mail.Attachments.Count)
        Assert.Equal(report, mail.Attachments(1).PathName)
        Directory.Delete(folder, True)
    End Sub
End Class
