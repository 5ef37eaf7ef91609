' Sends error reports through an Outlook mail item created over COM interop. The SQL variant
' builds an HTML body holding the encoded provider error message, the failing statement and the
' calling assembly's file version. It hands that body to the general sender with preview on, so
' Outlook shows the message rather than sending it. Both functions log any exception and then
' return False.
Imports Microsoft.Office.Interop
Imports Gallanex.Common.Utilities
Imports System.Data.OleDb

Public Class Email
    Public Shared Function SendEmailviaOutLookSQL(ByVal oleException As OleDbException, SQLString As String) As Boolean
        Try
            Dim toUser As String = "Support@vendor.example"
            Dim ccList As String = " "
            ' The error text and the SQL are both HTML-encoded, so characters such as < or & in
            ' the statement show literally in the HTML body.
            Dim sEmailBody As String = "Dear Support Team; <br/> I am getting an error when accessing my data via the ACT! OleDB Provider for Reporting 2.0.  The error I am receiving is: <br/><br/> " & System.Net.WebUtility.HtmlEncode(oleException.Message) & " <br/><br/> On this select statement: <br/><br/> " & System.Net.WebUtility.HtmlEncode(SQLString) & " <br/><br/> My Impact! version is: <br/> Impact: " & System.Diagnostics.FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetCallingAssembly.Location).FileVersion.ToString & " <br/><br/> Thanks for your quick response."
            Dim sEmailSubject As String = "Error: Impact Report Designer"
            Dim CreateHistory As Boolean = False
            Dim ReturnReceipt As Boolean = False
            Dim IsPrivate As Boolean = False
            Dim AttachmentFile As Object = Nothing
            Dim AttachmentPreview As Boolean = True

            Dim OK As Boolean = SendEmailviaOutLook(toUser, ccList, sEmailBody, sEmailSubject, CreateHistory, ReturnReceipt, IsPrivate, AttachmentFile, AttachmentPreview)
            Return OK
        Catch ex As Exception
            LogError.Write(ex, "SendEmailviaOutLook")
        End Try
        ' Return Nothing in a Boolean function yields False, so a logged failure reaches the
        ' caller as False.
        Return Nothing
    End Function

    Public Shared Function SendEmailviaOutLook(sEmailAddress As String, ccList As String, sEmailBody As String, sEmailSubject As String, lCreateHistory As Boolean, lReturnReceipt As Boolean, lIsPrivate As Boolean, sAttachments As String, lPreview As Boolean) As Boolean
        Try
            Dim mailApp As New Outlook.Application
            Dim mailItem As Outlook.MailItem
            mailItem = CType(mailApp.CreateItem(Outlook.OlItemType.olMailItem), Outlook.MailItem)
            mailItem.To = sEmailAddress
            mailItem.CC = ccList
            mailItem.Subject = sEmailSubject
            mailItem.BodyFormat = Outlook.OlBodyFormat.olFormatPlain
            mailItem.HTMLBody = sEmailBody
            ' Attachments arrive as one comma-delimited string with double-quote qualifiers. Each
            ' split element is read as a MySection and its Section used as a path, and only paths
            ' that exist as files are attached, others skipped without notice.
            For Each FileAttachment As Object In Strings.SplitDelimitedLine(sAttachments, ",", """")
                If IO.File.Exists(CType(FileAttachment, MySection).Section) Then
                    mailItem.Attachments.Add(CType(FileAttachment, MySection).Section)
                End If
            Next

            ' With preview set, Display opens the message for the user to edit and send; otherwise
            ' Send sends it without showing it.
            If lPreview Then
                mailItem.Display()
            Else
                mailItem.Send()
            End If
            Return True
        Catch ex As Exception
            LogError.Write(ex, "SendEmailviaOutLook: sEmailAddress")
        End Try
        Return Nothing
    End Function
End Class
