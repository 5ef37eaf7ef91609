' Builds an Outlook mail item through COM interop and either shows it to the user or sends it at
' once. SendEmailviaOutLookSQL turns a failed OLE DB query into a fixed support message and passes
' it to SendEmailviaOutLook with preview on, so the user sees the draft before anything goes out.
' Both methods catch every exception, log it through Utilities.LogError and return False, so
' callers learn only whether it worked.
Imports Gallanex.Common.Utilities
Imports Microsoft.Office.Interop

Public Class Email
    Public Shared Function SendEmailviaOutLookSQL(ByVal oleException As System.Data.OleDb.OleDbException, ByVal SQLString As String) As Boolean
        Try

            Dim EmailAddress As String = "support@vendor.example"
            Dim CC As String = " "
            Dim Subject As String = "Error: Impact Report Designer"
            ' The exception message and the SQL are HTML-encoded because the text is assigned to
            ' HTMLBody, so characters such as < or & in a query show as written instead of being
            ' read as markup. The version line reads the file version of the assembly that called
            ' this method, not of this library.
            Dim EmailMessageBody As String = "Dear Support Team;" & _
   " <br/>" & _
   " I am getting an error when accessing my data via the ACT! OleDB Provider for Reporting 2.0.  The error I am receiving is:" & _
   " <br/>" & _
   "<br/>" & _
   " " & System.Net.WebUtility.HtmlEncode(oleException.Message) & _
   " <br/>" & _
   "<br/>" & _
   " On this select statement:" & _
   " <br/>" & _
   "<br/>" & _
   " " & System.Net.WebUtility.HtmlEncode(SQLString) & _
   " <br/>" & _
   "<br/>" & _
   " My Impact! version is:" & _
   " <br/>" & _
   " Impact: " & Diagnostics.FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetCallingAssembly.Location).FileVersion.ToString & _
   " <br/>" & _
   "<br/>" & _
   " Thanks for your quick response."

            Dim lCreateHistory As Boolean = False
            Dim lIsPrivate As Boolean = False
            Dim lReturnReceipt As Boolean = False
            ' Passing Nothing to the String parameter sAttachments names no attachment file.
            Dim Attachment As Object = Nothing
            Dim lPreview As Boolean = True

            Return SendEmailviaOutLook(EmailAddress, CC, EmailMessageBody, Subject, lCreateHistory, lReturnReceipt, lIsPrivate, Attachment, lPreview)
        Catch ex As Exception
            Utilities.LogError.Write(ex, "SendEmailviaOutLook")
        End Try
        Return False
    End Function
    Public Shared Function SendEmailviaOutLook(ByVal sEmailAddress As String, ByVal ccList As String, ByVal sEmailBody As String, ByVal sEmailSubject As String, ByVal lCreateHistory As Boolean, ByVal lReturnReceipt As Boolean, ByVal lIsPrivate As Boolean, ByVal sAttachments As String, ByVal lPreview As Boolean) As Boolean
        Try

            'Create new instance of Outlook
            Dim oApp = New Outlook.Application
            'Create new mail item
            Dim oMsg As Outlook.MailItem = DirectCast(oApp.CreateItem(Outlook.OlItemType.olMailItem), Outlook.MailItem)
            oMsg.To = sEmailAddress
            oMsg.CC = ccList
            oMsg.Subject = sEmailSubject
            ' isRich is fixed at False, so the plain-format branch is the one taken, and HTMLBody
            ' is still assigned after it.
            Dim isRich As Boolean = False
            If isRich Then
                oMsg.BodyFormat = Outlook.OlBodyFormat.olFormatHTML
            Else
                oMsg.BodyFormat = Outlook.OlBodyFormat.olFormatPlain
            End If
            oMsg.HTMLBody = sEmailBody
            ' sAttachments is split on commas, with double quotes as the text qualifier, so a
            ' quoted path may contain commas. Any entry whose file does not exist is skipped
            ' instead of failing the whole message.
            For Each SectionA As MySection In Utilities.Strings.SplitDelimitedLine(sAttachments, ",", Chr(34))
                If System.IO.File.Exists(SectionA.Section) Then
                    oMsg.Attachments.Add(SectionA.Section, System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value)
                End If
            Next

            ' In preview the item is only displayed and the user decides whether to send it. True
            ' is returned in both branches once Outlook accepts the call, not when the mail is
            ' delivered.
            If lPreview = True Then
                oMsg.Display()
            Else
                'Call send method
                oMsg.Send()
            End If
            Return True
        Catch ex As Exception
            Utilities.LogError.Write(ex, "SendEmailviaOutLook: sEmailAddress")
        End Try
        Return False
    End Function
End Class
