' Opens or sends an Outlook mail message through Office interop. SendEmailviaOutLookSQL builds a
' fixed support report from a data-access exception and the SQL text that raised it. It then hands
' the report to SendEmailviaOutLook with preview on, so the message is shown to the user rather
' than sent. SendEmailviaOutLook fills in the mail item, attaches the files it can find, then
' shows or sends it. Both methods catch every exception, log it and return False instead of
' throwing.
Imports System.Windows

Public Class Email

    Public Shared Function SendEmailviaOutLookSQL(ByVal oleException As Exception, ByVal SQLString As String) As Boolean
        Try
            Dim sEmailAdress As String = "support@reportdesk.example"
            Dim ccList As String = " "
            Dim sEmailSubject As String = "Error: Impact Report Designer"
            ' The exception message and SQL text are HTML-encoded because the body is assigned as
            ' HTML. The version reported is the file version of the assembly that called this
            ' method.
            Dim sEmailBody As String = "Dear Support Team; <br/> I am getting an error when accessing my data via the ACT! OleDB Provider for Reporting 2.0.  The error I am receiving is: <br/><br/> " & System.Net.WebUtility.HtmlEncode(oleException.Message) & " <br/><br/> On this select statement: <br/><br/> " & System.Net.WebUtility.HtmlEncode(SQLString) & " <br/><br/> My Impact! version is: <br/> Impact: " & System.Diagnostics.FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetCallingAssembly.Location).FileVersion.ToString & " <br/><br/> Thanks for your quick response."
            Dim bCreateHistory As Boolean = False
            Dim bReturnReceipt As Boolean = False
            Dim bIsPrivate As Boolean = False
            Dim sAttachments As Object = Nothing
            Dim bPreview As Boolean = True
            ' Returns whatever SendEmailviaOutLook returns. True here means Outlook displayed the
            ' form, not that anything was sent.
            Return SendEmailviaOutLook(sEmailAdress, ccList, sEmailBody, sEmailSubject, bCreateHistory, bReturnReceipt, bIsPrivate, sAttachments, bPreview)
        Catch ex As Exception
            Global.Gallanex.Common.Utilities.LogError.Write(ex, "SendEmailviaOutLook")
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Send the Email via OutLook.
    ''' </summary>
    Public Shared Function SendEmailviaOutLook(ByVal sEmailAddress As String, ByVal ccList As String, ByVal sEmailBody As String, ByVal sEmailSubject As String, ByVal lCreateHistory As Boolean, ByVal lReturnReceipt As Boolean, ByVal lIsPrivate As Boolean, ByVal sAttachments As String, ByVal lPreview As Boolean) As Boolean
        Try

            Dim OutLookApp As New Microsoft.Office.Interop.Outlook.Application
            Dim omHi As Microsoft.Office.Interop.Outlook.MailItem
            omHi = OutLookApp.CreateItem(Microsoft.Office.Interop.Outlook.OlItemType.olMailItem)
            omHi.[To] = sEmailAddress
            omHi.CC = ccList
            omHi.Subject = sEmailSubject
            Dim lShowDialogWindow As Boolean = False
            omHi.BodyFormat = Microsoft.Office.Interop.Outlook.OlBodyFormat.olFormatPlain
            omHi.HTMLBody = sEmailBody

            ' Each item the split yields is cast to MySection, and its Section is used as a file
            ' path. Paths that do not exist are skipped silently rather than failing the message.
            For Each sAttachment As Object In Global.Gallanex.Common.Utilities.Strings.SplitDelimitedLine(sAttachments, ",", """")
                If System.IO.File.Exists(CType(sAttachment, Global.Gallanex.Common.Utilities.MySection).Section) = True Then
                    omHi.Attachments.Add(CType(sAttachment, Global.Gallanex.Common.Utilities.MySection).Section, , ,)
                End If
            Next

            ' With lPreview the form is shown so the user can edit and send it. Otherwise the
            ' message is sent at once with no user review.
            If lPreview Then
                omHi.Display()                                                    'Show the outlook e-mail form
            Else
                omHi.Send()
            End If

            ' True only says that no exception was raised up to this point.
            Return True
        Catch ex As Exception
            Global.Gallanex.Common.Utilities.LogError.Write(ex, "SendEmailviaOutLook: sEmailAddress")
        End Try

        Return False
    End Function

End Class
