Imports System.Collections
Imports Xunit
Imports OutlookMail = Microsoft.Office.Interop.Outlook.MailItem

''' <summary>
''' DocEngine's e-mail (the built 013 copy of Email), sent through Outlook (the
''' Outlook stand-in, which keeps the messages sent). They run apart from the other tests, so that
''' no other test's mail comes between them and the stand-in's list (ReportEmailTests reads it too).
''' </summary>
<Collection("DocEngine mails")>
Public Class DocEngineEmailTests

    ''' <summary>With separate e-mails on, each address of the To list gets its own message (only the first got one).</summary>
    <Fact>
    Public Sub SeparateEmailsReachEveryAddress()
        Dim Addresses As New ArrayList From {"dana@example.com", "lee@example.org", "sam@example.net"}
        Dim SentBefore As Integer = OutlookMail.SentItems.Count

        Dim Ok As Boolean = Gallanex.Common.DocEngine.Email.SendEmailviaOutLook(Addresses, Nothing, Nothing, "<p>Spring order</p>", "Spring order", False, False, False, String.Empty, False, True, Nothing, True)

        Assert.True(Ok)
        Assert.Equal(3, OutlookMail.SentItems.Count - SentBefore)
        For I As Integer = 0 To 2
            Assert.Equal(Addresses(I), OutlookMail.SentItems(SentBefore + I).To)
        Next
    End Sub

    ''' <summary>A mail asked for as plain text carries its text as the plain body (it was set as the HTML body only).</summary>
    <Fact>
    Public Sub PlainTextMailKeepsItsPlainBody()
        Dim SentBefore As Integer = OutlookMail.SentItems.Count

        Dim Ok As Boolean = Gallanex.Common.DocEngine.Email.SendEmailviaOutLook("dana@example.com", String.Empty, "Your order has shipped.", "Shipped", False, False, False, String.Empty, False, False)

        Assert.True(Ok)
        Dim Mail As OutlookMail = OutlookMail.SentItems(SentBefore)
        Assert.Equal(Microsoft.Office.Interop.Outlook.OlBodyFormat.olFormatPlain, Mail.BodyFormat)
        Assert.Equal("Your order has shipped.", Mail.Body)
    End Sub
End Class

''' <summary>The tests of DocEngineEmailTests, run after the others and one at a time.</summary>
<CollectionDefinition("DocEngine mails", DisableParallelization:=True)>
Public Class DocEngineMailsCollection
End Class
