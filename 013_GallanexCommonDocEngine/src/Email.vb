' Sends or prepares e-mail in three ways: directly over SMTP with System.Net.Mail, through the
' Outlook object model, and through the ACT host application's e-mail manager. It also builds
' Outlook meeting invites. Most Outlook overloads are thin adapters. They turn an ACT contact,
' contact list, company, group or ArrayList into address strings and pass them down a chain that
' ends in a twelve-argument string worker, which builds the MailItem, embeds images, attaches
' files and then displays or sends it. A second worker does the same and also writes ACT history
' records. The class keeps no fields, so calls do not share state. Methods with a Try block log
' failures through LogError and report them as a False return.
Imports Act.Framework
Imports Gallanex.Common.Utilities
Imports Act.UI.Forms
Imports System.IO
Imports System.Net.Mail

''' <summary>
''' Holds only Shared methods and no fields, so callers use it without creating an instance and one
''' call cannot affect another.
''' </summary>
Public Class Email

    ''' <summary>
    ''' Sends one message directly through an SMTP server and returns True only after
    ''' SmtpClient.Send completes without throwing. The caller supplies both an HTML body and a
    ''' plain-text body, and EMAILAsPlaintext picks which one is used. The port arrives as a string
    ''' and is applied only if it is numeric. TestMode redirects all recipients to TestModeEmailTo
    ''' and also turns on message boxes for errors.
    ''' </summary>
    Public Shared Function SendEmailviaSMTP(ByVal Logger As EmailLogFile, ReportFileName As String, Emailto As String, Emailcc As String, Emailbcc As String, EmailSubject As String, BodyHTML As String, BodyText As String, EMAILAsPlaintext As Boolean, EmailFrom As String, EMAILAttachment As String, SMTPClient As String, SMTPPort As String, SMTPUserName As String, SMTPPassword As String, TestMode As Boolean, TestModeEmailTo As String, EnableSSL As Boolean) As Boolean
        Dim mail As Net.Mail.MailMessage = Nothing
        Dim smtp As SmtpClient = Nothing
        Try
            ' Each input except the password is written to the log before any validation, so a
            ' failed call still leaves a record of what it was asked to do.
            Logger.Write(" AutoRun : SendSMTP  " & vbCr)
            Logger.Write(" SendSMTP : ReportFileName  = " & ReportFileName & vbCr)
            Logger.Write(" SendSMTP : Emailto  = " & Emailto & vbCr)
            Logger.Write(" SendSMTP : Emailcc  = " & Emailcc & vbCr)
            Logger.Write(" SendSMTP : Emailbcc  = " & Emailbcc & vbCr)
            Logger.Write(" SendSMTP : EmailSubject  = " & EmailSubject & vbCr)
            Logger.Write(" SendSMTP : EMAILAsPlaintext  = " & EMAILAsPlaintext.ToString & vbCr)
            Logger.Write(" SendSMTP : EmailFrom  = " & EmailFrom & vbCr)
            Logger.Write(" SendSMTP : EMAILAttachment  = " & EMAILAttachment & vbCr)
            Logger.Write(" SendSMTP : SMTPClient  = " & SMTPClient & vbCr)
            Logger.Write(" SendSMTP : SMTPPort  = " & SMTPPort & vbCr)
            Logger.Write(" SendSMTP : SMTPPassword  =  you kidding me?" & vbCr)
            Logger.Write(" SendSMTP : ReportFileName  = " & ReportFileName & vbCr)
            Logger.Write(" SendSMTP : TestMode  = " & TestMode.ToString & vbCr)
            Logger.Write(" SendSMTP : TestModeEmailTo  = " & TestModeEmailTo & vbCr)
            Logger.Write(" SendSMTP : EnableSSL  = " & EnableSSL.ToString & vbCr)

            ' Because the message exists before the early returns below, the Finally block
            ' disposes it on those paths too.
            mail = New Net.Mail.MailMessage
            Logger.Write(" SendSMTP : mail = New Net.Mail.MailMessage" & vbCr)

            ' A Nothing Emailto fails the call even in TestMode, where Emailto is otherwise never
            ' read. Outside TestMode an empty string passes this check, and its single empty piece
            ' is then rejected by To.Add, which sends control to the Catch.
            If Emailto Is Nothing Then
                Logger.Write(" SendSMTP : Emailto = nothing" & vbCr)
                Return False
            End If

            ' In TestMode the real To, CC and BCC values are never added, so only the test
            ' addresses receive the message.
            If TestMode Then
                Logger.Write(" SendSMTP : SendSMTP TestMode = True " & vbCr)
                ' An empty test list returns False, and the log shows only the TestMode line above
                ' as the reason.
                If TestModeEmailTo = String.Empty Then
                    Return False
                End If

                For Each line As String In TestModeEmailTo.Split(";"c)
                    mail.To.Add(line)
                Next
            Else
                Logger.Write(" SendSMTP : SendSMTP TestMode = false " & vbCr)


                Logger.Write(" SendSMTP : SendSMTP Emailto = " & Emailto & vbCr)

                For Each line As String In Emailto.Split(";"c)
                    mail.To.Add(line)
                Next

                Logger.Write(" SendSMTP : SendSMTP Emailcc = " & Emailcc & vbCr)
                ' CC and BCC are optional: Nothing or an empty string skips them, unlike Emailto,
                ' which is required.
                If Not String.IsNullOrEmpty(Emailcc) Then
                    For Each line As String In Emailcc.Split(";"c)
                        mail.CC.Add(line)
                    Next
                End If

                Logger.Write(" SendSMTP : SendSMTP Emailbcc = " & Emailbcc & vbCr)
                If Not String.IsNullOrEmpty(Emailbcc) Then
                    For Each line As String In Emailbcc.Split(";"c)
                        mail.Bcc.Add(line)
                    Next
                End If
            End If

            mail.Subject = EmailSubject
            Logger.Write(" SendSMTP : SendSMTP EmailSubject = " & EmailSubject & vbCr)

            ' A From value that MailAddress cannot parse, including Nothing or an empty string,
            ' throws here, and the call returns False through the Catch.
            mail.From = New System.Net.Mail.MailAddress(EmailFrom)
            Logger.Write(" SendSMTP : SendSMTP EmailFrom = " & EmailFrom & vbCr)

            'Attachment
            If File.Exists(EMAILAttachment) Then
                ' Reached only when File.Exists finds the path. A missing, empty or Nothing path
                ' takes the Else branch instead, and the message goes out with no attachment; only
                ' the log shows this.
                Dim attach As New Attachment(EMAILAttachment)
                mail.Attachments.Add(attach)
                Logger.Write(" SendSMTP : SendSMTP EMAILAttachment = " & EMAILAttachment & vbCr)
            Else
                Logger.Write(" SendSMTP : SendSMTP NO ATTACHMENTS " & vbCr)
            End If

            'Yes, display in html
            mail.IsBodyHtml = Not EMAILAsPlaintext
            ' IsBodyHtml is derived from the plain-text flag and then tested, so exactly one of
            ' the two bodies is used. The chosen body is logged in full.
            If mail.IsBodyHtml Then 'html format
                mail.Body = BodyHTML
                Logger.Write(" SendSMTP : SendSMTP BodyHTML = " & BodyHTML & vbCr)
            Else
                mail.Body = BodyText
                Logger.Write(" SendSMTP : SendSMTP BodyText = " & BodyText & vbCr)
            End If


            ' SMTPClient holds the server host name given to the SmtpClient constructor, not a
            ' client object.
            smtp = New SmtpClient(SMTPClient)
            Logger.Write(" SendSMTP : SendSMTP New Net.Mail.SmtpClient " & vbCr)
            ' Credentials are always set, even when both the user name and the password are empty.
            smtp.Credentials = New System.Net.NetworkCredential(SMTPUserName, SMTPPassword)
            Logger.Write(" SendSMTP : SendSMTP New Net.NetworkCredential" & vbCr)

            ' A non-numeric or empty port leaves SmtpClient on its default port. A value such as
            ' "587" becomes 587 through Convert.ToInt32.
            If IsNumeric(SMTPPort) Then
                smtp.Port = Convert.ToInt32(SMTPPort)
                Logger.Write(" SendSMTP : SendSMTP smtp.Port=" & smtp.Port.ToString & vbCr)
            End If


            ' SSL can only be switched on here; when EnableSSL is False the client keeps its
            ' default. A failure while setting it is logged, and the send still goes ahead.
            Try
                If EnableSSL Then smtp.EnableSsl = EnableSSL
            Catch ex As Exception
                LogError.Write(ex, "smtp.EnableSsl = EnableSSL")
            End Try

            Logger.Write(" SendSMTP : SendSMTP BEFORE SEND" & vbCr)
            ' Send blocks until the server accepts or rejects the message, and any exception it
            ' raises goes to the outer Catch.
            smtp.Send(mail)
            Logger.Write(" SendSMTP : SendSMTP SENT" & vbCr)
            ' The Finally block still runs after this return and disposes the message, including
            ' its attachment, and the client.
            Return True


        Catch ex As Exception
            ' Message boxes appear only in TestMode. Outside it, errors go only to the two logs,
            ' so an unattended caller just receives False.
            If TestMode Then
                If ex.InnerException IsNot Nothing Then
                    MessageBox.Show("Exception: " & ex.Message & vbCr & vbCr & "Inner Exception: " & ex.InnerException.Message, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Else
                    MessageBox.Show("Exception: " & ex.Message, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                End If
            End If
            Logger.Write(" AutoRun : SendSMTP ERROR =" & ex.Message & vbCr)
            LogError.Write(ex, "SendSMTP")
        Finally
            ' Both objects are checked for Nothing because the exception may arrive before either
            ' one was created.
            If mail IsNot Nothing Then mail.Dispose()
            If smtp IsNot Nothing Then smtp.Dispose()
        End Try

        ' Reached only after the Catch; every path that succeeds has already returned True.
        Return False
    End Function

    ''' <summary>
    ''' Builds an Outlook appointment marked as a meeting and opens it on screen; this method sends
    ''' nothing itself. busyStatus and importance are small integer codes that are mapped to Outlook
    ''' enums below. A ReminderMinutes value of zero or less leaves the reminder settings untouched.
    ''' </summary>
    Public Shared Sub CreateMeetingInvite(recipients As String, subject As String, location As String, startTime As DateTime, endTime As DateTime, ReminderMinutes As Integer, busyStatus As Short, importance As Short)
        ' Both references start as Nothing so the Finally block can clear them whether or not
        ' creation succeeded.
        Dim myOutlook As Microsoft.Office.Interop.Outlook.Application = Nothing
        Dim newAppointment As Microsoft.Office.Interop.Outlook.AppointmentItem = Nothing
        Try
            myOutlook = New Microsoft.Office.Interop.Outlook.Application()
            newAppointment = CType(myOutlook.CreateItem(Microsoft.Office.Interop.Outlook.OlItemType.olAppointmentItem), Microsoft.Office.Interop.Outlook.AppointmentItem)

            newAppointment.Subject = subject
            newAppointment.Location = location
            newAppointment.Start = startTime
            newAppointment.End = endTime

            ' The codes are 0 free, 1 out of office and 2 tentative. Any other value, for example
            ' 5, falls back to free, so no code maps to busy.
            Select Case busyStatus
                Case 0
                    newAppointment.BusyStatus = Microsoft.Office.Interop.Outlook.OlBusyStatus.olFree
                Case 1
                    newAppointment.BusyStatus = Microsoft.Office.Interop.Outlook.OlBusyStatus.olOutOfOffice
                Case 2
                    newAppointment.BusyStatus = Microsoft.Office.Interop.Outlook.OlBusyStatus.olTentative
                Case Else
                    newAppointment.BusyStatus = Microsoft.Office.Interop.Outlook.OlBusyStatus.olFree
            End Select
            ' The codes are 0 low, 1 normal and 3 high. Every other value, including 2, also maps
            ' to high.
            Select Case importance
                Case 0
                    newAppointment.Importance = Microsoft.Office.Interop.Outlook.OlImportance.olImportanceLow
                Case 1
                    newAppointment.Importance = Microsoft.Office.Interop.Outlook.OlImportance.olImportanceNormal
                Case 3
                    newAppointment.Importance = Microsoft.Office.Interop.Outlook.OlImportance.olImportanceHigh
                Case Else
                    newAppointment.Importance = Microsoft.Office.Interop.Outlook.OlImportance.olImportanceHigh
            End Select

            ' For example, 15 sets a reminder fifteen minutes before startTime, while 0 or a
            ' negative value skips both assignments.
            If ReminderMinutes > 0 Then
                newAppointment.ReminderSet = True
                newAppointment.ReminderMinutesBeforeStart = ReminderMinutes
            End If

            ' Marking the item as a meeting makes it a request to the attendee added below rather
            ' than a plain appointment.
            newAppointment.MeetingStatus = Microsoft.Office.Interop.Outlook.OlMeetingStatus.olMeeting
            ' The whole recipients string is added as one required attendee entry. ResolveAll then
            ' asks Outlook to resolve it, and the method does not check the result.
            Dim recipient As Microsoft.Office.Interop.Outlook.Recipient = newAppointment.Recipients.Add(recipients)
            recipient.Type = Microsoft.Office.Interop.Outlook.OlMeetingRecipientType.olRequired
            newAppointment.Recipients.ResolveAll()

            ' The body is generated from the same subject, location and times set above. DURATION
            ' is the difference in minutes; for example, 09:00 to 10:30 gives 90.
            newAppointment.Body = "Just a reminder concerning our upcoming meeting:" & ControlChars.NewLine & ControlChars.NewLine &
            "REGARDING: " & subject & ControlChars.NewLine &
            "DATE: " & startTime.ToLongDateString() & ControlChars.NewLine &
            "TIME: " & startTime.ToShortTimeString() & ControlChars.NewLine &
            "DURATION: " & (endTime - startTime).TotalMinutes.ToString & " Minutes" & ControlChars.NewLine &
            "LOCATION: " & location & ControlChars.NewLine &
            "RESOURCES: None" & ControlChars.NewLine & ControlChars.NewLine &
            "Sincerely,"

            ' Passing Missing.Value opens the item for the user to review and send, and the method
            ' returns without waiting for the window.
            newAppointment.Display(System.Reflection.Missing.Value)

        Catch exc As System.Exception

            ' An Outlook failure is shown to the user in a message box and is not written to the
            ' error log.
            MessageBox.Show(exc.Message, "Outlook Error")
        Finally
            newAppointment = Nothing
            myOutlook = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Sends a report through Outlook instead of SMTP. It rewrites image references in the HTML
    ''' body into cid: links while attaching the images, then adds comma-separated file attachments.
    ''' Finally it either displays the item (lPreview, True by default) or sends it. TestMode also
    ''' defaults to True here, which enables the error message boxes.
    ''' </summary>
    Public Shared Function SendEmailviaOutLook(ByVal ReportFileName As String, ByVal sEmailAddress As String, ccList As String, bccList As String, ByVal sEmailSubject As String,
                                               BodyHTML As String, BodyText As String, EMAILAsPlaintext As Boolean, EmailFrom As String, EMAILAttachment As String, SMTPClient As String, SMTPUserName As String, SMTPPassword As String, images As String(), Optional lPreview As Boolean = True, Optional TestMode As Boolean = True) As Boolean

        'http://www.fmexpense.com/article/10-reasons-why-you-should-not-use-outlook-automation

        'Remember you need to go
        'Project / References / ...
        'Microsoft (and the interop file below)
        'COM / Microsoft Outlook 9.0 Object Library / Version 9.#

        'make sure you have a reference to the Microsoft Outlook 9.0 (2000) COM library of your project
        Try

            ' Declared As Object, so the CreateItem call below is late-bound. Creation first tries
            ' the ProgID string and falls back to the interop Application class if that throws.
            Dim myOutlook As Object
            Try
                myOutlook = CreateObject("Outlook.Application.15")
            Catch ex As Exception
                'backward compatability
                myOutlook = New Microsoft.Office.Interop.Outlook.Application()
            End Try


            ' The late-bound result is cast to the interop MailItem so that the rest of the calls
            ' are early-bound.
            Dim newMail As Microsoft.Office.Interop.Outlook.MailItem = CType(myOutlook.CreateItem(Microsoft.Office.Interop.Outlook.OlItemType.olMailItem), Microsoft.Office.Interop.Outlook.MailItem)

            ' The address string is passed to Outlook's To property unchanged, so the caller
            ' decides how multiple addresses are separated.
            newMail.To = sEmailAddress
            If ccList IsNot Nothing Or ccList IsNot String.Empty Then
                newMail.CC = ccList
            End If
            If bccList IsNot Nothing Or bccList IsNot String.Empty Then
                newMail.BCC = bccList
            End If
            newMail.Subject = sEmailSubject

            If images IsNot Nothing Then
                For Each image In images
                    ' Comparing a String with Nothing uses VB string rules, where Nothing equals
                    ' "", so both Nothing and empty entries are skipped. Existence of the file is
                    ' not checked before Add.
                    If image <> Nothing Then

                        Dim att As Microsoft.Office.Interop.Outlook.Attachment = newMail.Attachments.Add(image)

                        ' Every non-empty path is attached whether or not the body references
                        ' it, and the src match ignores case. This must stay before
                        ' HTMLBody is assigned below; later changes to BodyHTML would not
                        ' reach the item.
                        BodyHTML = Replace(BodyHTML, "src=""" & Directory.GetParent(image).Name.Replace(" ", "%20") & "/" & Path.GetFileName(image) & """", "src=""cid:" & Path.GetFileName(image) & """", 1, -1, CompareMethod.Text)

                    End If
                Next
            End If

            'Yes, display in html
            If Not EMAILAsPlaintext Then
                ' In HTML mode only BodyHTML, already rewritten above, reaches the item. In plain
                ' mode the image attachments stay on the item, but BodyText is used as written.
                newMail.BodyFormat = Microsoft.Office.Interop.Outlook.OlBodyFormat.olFormatHTML
                newMail.HTMLBody = BodyHTML
            Else
                newMail.BodyFormat = Microsoft.Office.Interop.Outlook.OlBodyFormat.olFormatPlain
                newMail.Body = BodyText
            End If

            ' EMAILAttachment goes through SplitDelimitedLine with a comma delimiter and a
            ' double-quote character. Each returned Section that names an existing file is
            ' attached, and missing files are skipped without logging.
            For Each line As MySection In Global.Gallanex.Common.Utilities.Strings.SplitDelimitedLine(EMAILAttachment, ",", Chr(34))
                If IO.File.Exists(line.Section) Then
                    newMail.Attachments.Add(line.Section)
                End If
            Next

            ' True below means Outlook accepted Display or Send, not that the message was
            ' delivered. With lPreview the user may still close the window without sending.
            If lPreview Then
                newMail.Display()
            Else
                newMail.Send()
            End If

            Return True

        Catch ex As Net.Mail.SmtpException
            ' Each Catch logs the failure and, only when TestMode is True, shows a message box.
            ' All three end at the same False return.
            LogError.Write(ex, ex.StatusCode.ToString & ": " & ex.Message & ControlChars.NewLine & ControlChars.NewLine & ex.ToString)
            If TestMode Then
                If ex.InnerException IsNot Nothing Then
                    MessageBox.Show("SmtpException: " & ex.InnerException.Message & vbCr & vbCr & "Try restarting the PC to correct this issue.", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Else
                    MessageBox.Show("SmtpException: " & ex.Message & vbCr & vbCr & "Try restarting the PC to correct this issue.", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                End If
            End If
        Catch ex As System.FormatException
            LogError.Write(ex, "FormatException: Check the email addresses.  They should all be of the form '<Name>@<Address>'.  Use a comma to separate multiple addresses")
            If TestMode Then
                If ex.InnerException IsNot Nothing Then
                    MessageBox.Show("FormatException: " & ex.InnerException.Message & vbCr & vbCr & "Try restarting the PC to correct this issue.", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Else
                    MessageBox.Show("FormatException: " & ex.Message & vbCr & vbCr & "Try restarting the PC to correct this issue.", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "SendReportEmailviaOutLook")
            If TestMode Then
                If ex.InnerException IsNot Nothing Then
                    ' Only this general branch adds the advice about closing Outlook; the two
                    ' narrower branches above suggest only a restart.
                    MessageBox.Show("Exception: " & ex.Message & vbCr & vbCr & "Inner Exception: " & ex.InnerException.Message & vbCr & vbCr & "Try restarting the PC to correct this issue" & vbCr & vbCr & "Or try closing Outlook on this PC.", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Else
                    MessageBox.Show("Exception: " & ex.Message & vbCr & vbCr & "Try restarting the PC to correct this issue." & vbCr & vbCr & "Or try closing Outlook on this PC.", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                End If
            End If
        End Try
        ' Reached only after one of the Catch blocks.
        Return False
    End Function

    Public Shared Function getDisributionList(ByVal AddressGroupName As String) As ArrayList

        Try

        Catch ex As Exception
            LogError.Write(ex, "getDisributionList")

        End Try

    End Function

    ''' <summary>
    ''' Hands the message to the ACT host's e-mail manager instead of building one. With lPreview,
    ''' CreateEmailDraft opens a draft; otherwise SendEmailToContact sends the message.
    ''' EmailAddressField goes only to the send call, while the draft call receives the fixed
    ''' "FIELDNAME" argument.
    ''' </summary>
    Public Shared Function SendEmailViaACT(HostApplication As Act.UI.ActApplication, cContact As Act.Framework.Contacts.Contact, sMessageBody As String, sEmailSubject As String, ACTHistType As Object, lReturnReceipt As Boolean, sAttachments As String, lIsPrivate As Boolean, lPreview As Boolean, EmailAddressField As String()) As Boolean
        Try
            'Confirm we've got a valid contact
            If cContact Is Nothing Then
                ' A missing contact is logged as a newly built exception and returns False before
                ' the host is touched.
                LogError.Write(New Exception("EmailDocument: Contact can not be empty"), "EmailDocument: Contact can not be empty")
                Return False
            End If


            'Setup attachment
            Dim colAttachments As New Specialized.StringCollection
            ' In VB, comparing Nothing with String.Empty gives True, so both Nothing and ""
            ' produce a Nothing collection, meaning no attachments. Any other value becomes one
            ' entry without splitting, so "a.pdf,b.pdf" is passed as a single path.
            If sAttachments = String.Empty Then
                colAttachments = Nothing
            Else
                colAttachments.Add(sAttachments)
            End If

            ' The draft call converts ACTHistType with CBool, so the value must convert to Boolean
            ' (True, a number or "True"); otherwise the cast throws and the Catch returns False.
            ' The send call passes the object through unchanged.
            If lPreview Then
                HostApplication.UIEmailManager.CreateEmailDraft(cContact, "FIELDNAME", sMessageBody,
                                                sEmailSubject, CBool(ACTHistType),
                                                lReturnReceipt, colAttachments)
            Else
                HostApplication.UIEmailManager.SendEmailToContact(cContact, sMessageBody,
                                                                  sEmailSubject, ACTHistType, lReturnReceipt, lIsPrivate,
                                                                  colAttachments, EmailAddressField)
            End If


            ' True means the host call returned without throwing.
            Return True

        Catch ex As Exception
            LogError.Write(ex, "MergeTemplate:EmailDocument")
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Same as the overload above, except that SendEmailToContact is called without the
    ''' address-field array.
    ''' </summary>
    Public Shared Function SendEmailViaACT(HostApplication As Act.UI.ActApplication, cContact As Act.Framework.Contacts.Contact, sMessageBody As String, sEmailSubject As String, ACTHistType As Object, lReturnReceipt As Boolean, sAttachments As String, lIsPrivate As Boolean, lPreview As Boolean) As Boolean
        Try
            'Confirm we've got a valid contact
            If cContact Is Nothing Then
                LogError.Write(New Exception("EmailDocument: Contact can not be empty"), "EmailDocument: Contact can not be empty")
                Return False
            End If


            'Setup attachment
            Dim colAttachments As New Specialized.StringCollection
            ' Nothing and an empty string both mean no attachments here too, and any other string
            ' becomes a single entry.
            If sAttachments = String.Empty Then
                colAttachments = Nothing
            Else
                colAttachments.Add(sAttachments)
            End If

            If lPreview Then
                HostApplication.UIEmailManager.CreateEmailDraft(cContact, "FIELDNAME", sMessageBody,
                                                sEmailSubject, CBool(ACTHistType),
                                                lReturnReceipt, colAttachments)
            Else
                HostApplication.UIEmailManager.SendEmailToContact(cContact, sMessageBody,
                                                                  sEmailSubject, ACTHistType, lReturnReceipt, lIsPrivate,
                                                                  colAttachments)
            End If


            Return True

        Catch ex As Exception
            LogError.Write(ex, "MergeTemplate:EmailDocument")
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Reads the contact's business e-mail field and forwards to the eight-argument string
    ''' overload. That overload adds an empty CC and HTML format and passes through two more
    ''' overloads to the twelve-argument worker.
    ''' </summary>
    Public Shared Function SendEmailviaOutLook(ByVal cContact As Act.Framework.Contacts.Contact, ByVal sMessageBody As String, ByVal sEmailSubject As String, ByVal lCreateHistory As Boolean, ByVal lReturnReceipt As Boolean, ByVal lIsPrivate As Boolean, ByVal sAttachments As String, ByVal lPreview As Boolean) As Boolean
        Try
            'Confirm we've got a valid contact
            If cContact Is Nothing Then
                LogError.Write(New Exception("EmailDocument: Contact can not be empty"), "EmailDocument: Contact can not be empty")
                Return False
            End If

            ' Only the business e-mail field is read; no other address field on the contact is
            ' consulted.
            Dim strEmailAddress As String = CStr(cContact.Fields("TBL_CONTACT.BUSINESS_EMAIL", True))

            Return SendEmailviaOutLook(strEmailAddress, sMessageBody, sEmailSubject, lCreateHistory, lReturnReceipt, lIsPrivate, sAttachments, lPreview)

        Catch ex As Exception
            LogError.Write(ex, "SendEmailviaOutLook: Contact")
        End Try
        Return False

    End Function

    ''' <summary>
    ''' Like the overload above but carries images, so it calls the eleven-argument overload
    ''' directly with Nothing as CC and HTML format on. That overload then adds Nothing as BCC.
    ''' </summary>
    Public Shared Function SendEmailviaOutLook(ByVal cContact As Act.Framework.Contacts.Contact, ByVal sMessageBody As String, ByVal sEmailSubject As String, ByVal lCreateHistory As Boolean, ByVal lReturnReceipt As Boolean, ByVal lIsPrivate As Boolean, ByVal sAttachments As String, ByVal lPreview As Boolean, images As String()) As Boolean
        Try
            'Confirm we've got a valid contact
            If cContact Is Nothing Then
                LogError.Write(New Exception("EmailDocument: Contact can not be empty"), "EmailDocument: Contact can not be empty")
                Return False
            End If

            Dim strEmailAddress As String = CStr(cContact.Fields("TBL_CONTACT.BUSINESS_EMAIL", True))

            Return SendEmailviaOutLook(strEmailAddress, Nothing, sMessageBody, sEmailSubject, lCreateHistory, lReturnReceipt, lIsPrivate, sAttachments, lPreview, True, images)

        Catch ex As Exception
            LogError.Write(ex, "SendEmailviaOutLook: Contact")
        End Try
        Return False

    End Function


    ''' <summary>
    ''' Sends to one contact and copies every other member of a contact list. The list is required,
    ''' and a Nothing list returns False before anything is built.
    ''' </summary>
    Public Shared Function SendEmailviaOutLook(ByVal cContact As Act.Framework.Contacts.Contact, ByVal ccContactList As Act.Framework.Contacts.ContactList, ByVal sMessageBody As String, ByVal sEmailSubject As String, ByVal lCreateHistory As Boolean, ByVal lReturnReceipt As Boolean, ByVal lIsPrivate As Boolean, ByVal sAttachments As String, ByVal lPreview As Boolean) As Boolean

        Try
            'Confirm we've got a valid contact list
            If ccContactList Is Nothing Then
                LogError.Write(New Exception("EmailDocument: ContactList can not be empty"), "EmailDocument: Contact List can not be empty")
                Return False
            End If

            Dim strOtherEmail As String = String.Empty
            For Each cContactLoop As Act.Framework.Contacts.Contact In ccContactList
                ' cContact is not checked for Nothing here. A Nothing primary throws on its first
                ' use, here or at the address lookup below, and the Catch turns that into False.
                If cContact.ID <> cContactLoop.ID Then
                    If cContactLoop.Fields("TBL_CONTACT.BUSINESS_EMAIL", True) IsNot Nothing Then
                        ' The separator is added only once strOtherEmail is non-empty, so the
                        ' result never starts with "; ".
                        strOtherEmail = CStr(IIf(strOtherEmail = String.Empty, "", strOtherEmail & "; ") + cContactLoop.Fields("TBL_CONTACT.BUSINESS_EMAIL", True))
                    End If
                End If
            Next

            Dim strEmailAddress As String = CStr(cContact.Fields("TBL_CONTACT.BUSINESS_EMAIL", True))

            ' Forwards with HTML format on. This overload has no images, so the ten-argument
            ' overload supplies Nothing for them.
            Return SendEmailviaOutLook(strEmailAddress, strOtherEmail, sMessageBody, sEmailSubject, lCreateHistory, lReturnReceipt, lIsPrivate, sAttachments, lPreview, True)
        Catch ex As Exception
            LogError.Write(ex, "SendEmailviaOutLook: Contact")
        End Try
        Return False

    End Function

    ''' <summary>
    ''' Builds the CC string the same way as the overload above and passes images through to the
    ''' eleven-argument overload.
    ''' </summary>
    Public Shared Function SendEmailviaOutLook(ByVal cContact As Act.Framework.Contacts.Contact, ByVal ccContactList As Act.Framework.Contacts.ContactList, ByVal sMessageBody As String, ByVal sEmailSubject As String, ByVal lCreateHistory As Boolean, ByVal lReturnReceipt As Boolean, ByVal lIsPrivate As Boolean, ByVal sAttachments As String, ByVal lPreview As Boolean, images As String()) As Boolean

        Try
            'Confirm we've got a valid contact list
            If ccContactList Is Nothing Then
                LogError.Write(New Exception("EmailDocument: ContactList can not be empty"), "EmailDocument: Contact List can not be empty")
                Return False
            End If

            Dim strOtherEmail As String = String.Empty
            For Each cContactLoop As Act.Framework.Contacts.Contact In ccContactList
                If cContact.ID <> cContactLoop.ID Then
                    If cContactLoop.Fields("TBL_CONTACT.BUSINESS_EMAIL", True) IsNot Nothing Then
                        strOtherEmail = CStr(IIf(strOtherEmail = String.Empty, "", strOtherEmail & "; ") + cContactLoop.Fields("TBL_CONTACT.BUSINESS_EMAIL", True))
                    End If
                End If
            Next

            Dim strEmailAddress As String = CStr(cContact.Fields("TBL_CONTACT.BUSINESS_EMAIL", True))


            Return SendEmailviaOutLook(strEmailAddress, strOtherEmail, sMessageBody, sEmailSubject, lCreateHistory, lReturnReceipt, lIsPrivate, sAttachments, lPreview, True, images)
        Catch ex As Exception
            LogError.Write(ex, "SendEmailviaOutLook: Contact")
        End Try
        Return False

    End Function

    ''' <summary>
    ''' No address is read from the company. An empty To string is passed down the same chain, so
    ''' with lPreview the draft opens with no recipient.
    ''' </summary>
    Public Shared Function SendEmailviaOutLook(ByVal cCompany As Act.Framework.Companies.Company, ByVal sMessageBody As String, ByVal sEmailSubject As String, ByVal lCreateHistory As Boolean, ByVal lReturnReceipt As Boolean, ByVal lIsPrivate As Boolean, ByVal sAttachments As String, ByVal lPreview As Boolean) As Boolean
        Try
            'Confirm we've got a valid company
            If cCompany Is Nothing Then
                LogError.Write(New Exception("EmailDocument: Company can not be empty"), "EmailDocument: Company can not be empty")
                Return False
            End If

            Dim strEmailAddress As String = ""


            Return SendEmailviaOutLook(strEmailAddress, sMessageBody, sEmailSubject, lCreateHistory, lReturnReceipt, lIsPrivate, sAttachments, lPreview)

        Catch ex As Exception
            LogError.Write(ex, "SendEmailviaOutLook: Company")
        End Try
        Return False

    End Function

    ''' <summary>
    ''' Works like the company overload: the group is only checked for Nothing, and an empty To
    ''' string is forwarded.
    ''' </summary>
    Public Shared Function SendEmailviaOutLook(ByVal cGroup As Act.Framework.Groups.Group, ByVal sMessageBody As String, ByVal sEmailSubject As String, ByVal lCreateHistory As Boolean, ByVal lReturnReceipt As Boolean, ByVal lIsPrivate As Boolean, ByVal sAttachments As String, ByVal lPreview As Boolean) As Boolean
        Try
            'Confirm we've got a valid group
            If cGroup Is Nothing Then
                LogError.Write(New Exception("EmailDocument: Group can not be empty"), "EmailDocument: Group can not be empty")
                Return False
            End If

            Dim strEmailAddress As String = ""

            Return SendEmailviaOutLook(strEmailAddress, sMessageBody, sEmailSubject, lCreateHistory, lReturnReceipt, lIsPrivate, sAttachments, lPreview)

        Catch ex As Exception
            LogError.Write(ex, "SendEmailviaOutLook: Group")
        End Try
        Return False

    End Function

    ''' <summary>
    ''' Adds an empty CC and sets HTMLFormat to True, so a body sent through this path is assigned
    ''' as HTML even if it is plain text.
    ''' </summary>
    Public Shared Function SendEmailviaOutLook(ByVal sEmailAddress As String, ByVal sEmailBody As String, ByVal sEmailSubject As String, ByVal lCreateHistory As Boolean, ByVal lReturnReceipt As Boolean, ByVal lIsPrivate As Boolean, ByVal sAttachments As String, ByVal lPreview As Boolean) As Boolean
        Return SendEmailviaOutLook(sEmailAddress, String.Empty, sEmailBody, sEmailSubject, lCreateHistory, lReturnReceipt, lIsPrivate, sAttachments, lPreview, True)
    End Function


    ''' <summary>
    ''' Supplies Nothing for images, and the worker then skips the image loop entirely.
    ''' </summary>
    Public Shared Function SendEmailviaOutLook(ByVal sEmailAddress As String, ByVal ccList As String, ByVal sEmailBody As String, ByVal sEmailSubject As String, ByVal lCreateHistory As Boolean, ByVal lReturnReceipt As Boolean, ByVal lIsPrivate As Boolean, ByVal sAttachments As String, ByVal lPreview As Boolean, ByVal HTMLFormat As Boolean) As Boolean
        Try
            Return SendEmailviaOutLook(sEmailAddress, ccList, sEmailBody, sEmailSubject, lCreateHistory, lReturnReceipt, lIsPrivate, sAttachments, lPreview, HTMLFormat, Nothing)
        Catch ex As Exception
            LogError.Write(ex, "SendEmailviaOutLook: sEmailAddress")
        End Try
        Return False
    End Function

    Public Shared Function SendEmailviaOutLook(toList As ArrayList, ccList As ArrayList, bccList As ArrayList, ByVal sEmailBody As String, ByVal sEmailSubject As String, ByVal lCreateHistory As Boolean, ByVal lReturnReceipt As Boolean, ByVal lIsPrivate As Boolean, ByVal sAttachments As String, ByVal lPreview As Boolean, ByVal HTMLFormat As Boolean, Images As String(), SeperateEmails As Boolean) As Boolean
        Try
            Dim sccList = String.Empty
            Dim sccList2 As String
            If ccList IsNot Nothing Then
                For Each emailAddress As String In ccList
                    sccList2 = emailAddress
                    ' While sccList is still empty, IIf yields the bare address; after that it
                    ' yields " ; " plus the address, so no separator appears at the start.
                    sccList = sccList & IIf(sccList <> String.Empty, " ; " & sccList2, sccList2 & "")
                Next
            End If
            Dim sbccList = String.Empty
            Dim sbccList2 As String
            If bccList IsNot Nothing Then
                For Each emailAddress As String In bccList
                    sbccList2 = emailAddress
                    sbccList = sbccList & IIf(sbccList <> String.Empty, " ; " & sbccList2, sbccList2 & "")
                Next
            End If

            ' With SeperateEmails, each To address gets its own item with the same CC and BCC. A
            ' failure is recorded but the loop continues, so the result is False if any single
            ' item failed. With lPreview, each item opens its own window.
            If SeperateEmails Then
                Dim allSent As Boolean = True
                ' toList is not checked for Nothing. A Nothing list throws at this For Each, or at
                ' the one in the Else branch, and the Catch returns False.
                For Each emailAddress As String In toList
                    If Not SendEmailviaOutLook(emailAddress.ToString, sccList, sbccList, sEmailBody, sEmailSubject, lCreateHistory, lReturnReceipt, lIsPrivate, sAttachments, lPreview, HTMLFormat, Images) Then allSent = False
                Next
                Return allSent
            Else
                ' Otherwise all To addresses are joined the same way, and a single item is built
                ' for them.
                Dim stoList = String.Empty
                Dim stoList2 As String
                For Each emailAddress As String In toList
                    stoList2 = emailAddress
                    stoList = stoList & IIf(stoList <> String.Empty, " ; " & stoList2, stoList2 & "")
                Next
                Return SendEmailviaOutLook(stoList, sccList, sbccList, sEmailBody, sEmailSubject, lCreateHistory, lReturnReceipt, lIsPrivate, sAttachments, lPreview, HTMLFormat, Images)
            End If
            Return True
        Catch ex As Exception
            LogError.Write(ex, "SendEmailviaOutLook: SeperateEmails")
        End Try
        Return False
    End Function

    Public Shared Function SendEmailviaOutLook(ByVal sEmailAddress As String, ByVal ccList As String, ByVal sEmailBody As String, ByVal sEmailSubject As String, ByVal lCreateHistory As Boolean, ByVal lReturnReceipt As Boolean, ByVal lIsPrivate As Boolean, ByVal sAttachments As String, ByVal lPreview As Boolean, ByVal HTMLFormat As Boolean, ByVal Images As String()) As Boolean
        Try
            ' Adds Nothing as BCC and forwards to the twelve-argument worker.
            Return SendEmailviaOutLook(sEmailAddress, ccList, Nothing, sEmailBody, sEmailSubject, lCreateHistory, lReturnReceipt, lIsPrivate, sAttachments, lPreview, HTMLFormat, Images)
        Catch ex As Exception
            LogError.Write(ex, "SendEmailviaOutLook: BccNothng")
        End Try

        Return False
    End Function

    ''' <summary>
    ''' Opens an Outlook mail window addressed to sEmailAddress and returns; nothing is sent.
    ''' CreateItem returns Object, and the assignment relies on implicit conversion to MailItem.
    ''' </summary>
    Public Shared Function CreateEmailviaOutLook(ByVal sEmailAddress As String) As Boolean
        Try
            Dim myOutlook = New Microsoft.Office.Interop.Outlook.Application()
            Dim newMail As Microsoft.Office.Interop.Outlook.MailItem = myOutlook.CreateItem(Microsoft.Office.Interop.Outlook.OlItemType.olMailItem)
            newMail.To = sEmailAddress
            newMail.Display()

            Return True
        Catch ex As Exception
            LogError.Write(ex, "CreateEmailviaOutLook")
        End Try
        Return False
    End Function

    Public Shared Function CreateEmailviaOutLook(HostApplication As Act.UI.ActApplication, HostFramework As Act.Framework.ActFramework, cContactsTO As Act.Framework.Contacts.ContactList, cContactsCCd As Act.Framework.Contacts.ContactList) As Boolean
        'Show's  Act's frmSendEmail
        'Can use Outlook, or ACT's own email sender 

        Try
            ' The form is shown modally with the host application as owner, so this method returns
            ' only after the user closes it. True means only that the dialog opened and closed
            ' without an exception.
            Dim fSendEmail As New frmSendEmail(HostApplication, HostFramework, cContactsTO, cContactsCCd)
            fSendEmail.ShowDialog(HostApplication)
            Return True

        Catch ex As Exception
            LogError.Write(ex, "CreateEmailviaOutLook")
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Same as the single-address overload, but it also fills CC with ccEmail as given.
    ''' </summary>
    Public Shared Function CreateEmailviaOutLook(ByVal toEmail As String, ByVal ccEmail As String) As Boolean
        Try
            Dim myOutlook = New Microsoft.Office.Interop.Outlook.Application()
            Dim newMail As Microsoft.Office.Interop.Outlook.MailItem = myOutlook.CreateItem(Microsoft.Office.Interop.Outlook.OlItemType.olMailItem)
            newMail.To = toEmail
            newMail.CC = ccEmail
            newMail.Display()

            Return True
        Catch ex As Exception
            LogError.Write(ex, "CreateEmailviaOutLook")
        End Try
        Return False
    End Function

    ''' <summary>
    ''' The string, contact, company, group and ArrayList overloads that take no host framework all
    ''' forward into this worker. It fills To, CC, BCC and subject, and in HTML mode embeds the
    ''' referenced images before the body is assigned. It then attaches files from sAttachments and
    ''' finally displays or sends the item.
    ''' </summary>
    Public Shared Function SendEmailviaOutLook(ByVal sEmailAddress As String, ByVal ccList As String, ByVal bccList As String, ByVal sEmailBody As String, ByVal sEmailSubject As String, ByVal lCreateHistory As Boolean, ByVal lReturnReceipt As Boolean, ByVal lIsPrivate As Boolean, ByVal sAttachments As String, ByVal lPreview As Boolean, ByVal HTMLFormat As Boolean, ByVal Images As String()) As Boolean
        'http://www.fmexpense.com/article/10-reasons-why-you-should-not-use-outlook-automation

        'Remember you need to go
        'Project / References / ...
        'Microsoft (and the interop file below)
        'COM / Microsoft Outlook 9.0 Object Library / Version 9.#

        'make sure you have a reference to the Microsoft Outlook 9.0 (2000) COM library of your project
        Try

            ' A new interop Application is created on each call. Unlike the report overload, there
            ' is no ProgID attempt first.
            Dim myOutlook = New Microsoft.Office.Interop.Outlook.Application()


            Dim newMail As Microsoft.Office.Interop.Outlook.MailItem = myOutlook.CreateItem(Microsoft.Office.Interop.Outlook.OlItemType.olMailItem)

            newMail.To = sEmailAddress
            If ccList IsNot Nothing Or ccList IsNot String.Empty Then
                newMail.CC = ccList
            End If
            If bccList IsNot Nothing Or bccList IsNot String.Empty Then
                newMail.BCC = bccList
            End If

            newMail.Subject = sEmailSubject
            If HTMLFormat Then
                newMail.BodyFormat = Microsoft.Office.Interop.Outlook.OlBodyFormat.olFormatHTML

                ' Images are handled only in HTML mode; in plain-text mode the Images array is
                ' ignored entirely.
                If Images IsNot Nothing Then
                    For Each image In Images
                        ' Null, empty and missing paths are skipped before any Outlook call, so a
                        ' bad image path never reaches Attachments.Add.
                        If Not String.IsNullOrEmpty(image) AndAlso File.Exists(image) Then
                            Dim contentId = Path.GetFileName(image)

                            ' For example, C:\Reports\My Images\logo.png gives contentId
                            ' "logo.png" and the relative path "My%20Images/logo.png". The body
                            ' must then contain src="My%20Images/logo.png" for the image to be
                            ' embedded.
                            Dim relativeImagePath = Directory.GetParent(image).Name.Replace(" ", "%20") & "/" & Path.GetFileName(image)

                            Dim srcPattern = "src=""" & relativeImagePath & """"

                            ' An image that the body does not reference is not attached at all.
                            ' Both this search and the replacement below ignore case.
                            If sEmailBody.IndexOf(srcPattern, StringComparison.OrdinalIgnoreCase) < 0 Then
                                Continue For
                            End If

                            Dim attachment = newMail.Attachments.Add(image)

                            ' Stores contentId on the attachment through PropertyAccessor under
                            ' the property tag shown. This is the same value that the body's src
                            ' is rewritten to below.
                            attachment.PropertyAccessor.SetProperty("http://schemas.microsoft.com/mapi/proptag/0x3712001F", contentId)

                            Try
                                ' This second property write is best effort: if Outlook rejects
                                ' it, the empty Catch keeps the image attached and lets the loop
                                ' continue.
                                attachment.PropertyAccessor.SetProperty("http://schemas.microsoft.com/mapi/proptag/0x37140003", 1)
                            Catch
                            End Try

                            ' Every occurrence is replaced (start 1, count -1), so an image used
                            ' several times in the body is attached once but referenced
                            ' everywhere.
                            sEmailBody = Replace(sEmailBody, srcPattern, "src=""cid:" & contentId & """", 1, -1, CompareMethod.Text)
                        End If

                    Next
                End If
            Else
                newMail.BodyFormat = Microsoft.Office.Interop.Outlook.OlBodyFormat.olFormatPlain
            End If

            ' The body is assigned only after the image loop because the loop rewrites sEmailBody;
            ' assigning it earlier would leave the old src paths in the item.
            If HTMLFormat Then
                newMail.HTMLBody = sEmailBody
            Else
                newMail.Body = sEmailBody
            End If

            ' Attachments use the same comma-separated handling as the report overload: existing
            ' files are attached, and missing ones are skipped without logging.
            For Each line As MySection In Global.Gallanex.Common.Utilities.Strings.SplitDelimitedLine(sAttachments, ",", Chr(34))
                If IO.File.Exists(line.Section) Then
                    newMail.Attachments.Add(line.Section)
                End If
            Next

            ' The True returned afterwards means only that Display or Send did not throw.
            If lPreview Then
                newMail.Display()
            Else
                newMail.Send()
            End If

            Return True

        Catch ex As Exception
            ' Any failure in building or sending the item is logged under this tag and returned as
            ' False, and no message box is shown.
            LogError.Write(ex, "SendEmailviaOutLook: Final")
        End Try

        Return False
    End Function

    ''' <summary>
    ''' A variant of the worker for ACT-hosted sends that also writes E-mail Sent history records:
    ''' one on cContact for the To side and, when requested, one each on the given CC and BCC
    ''' contact lists. The address lists arrive as ArrayLists and are joined with " ; ". The history
    ''' lists are separate parameters and are not derived from the address lists.
    ''' </summary>
    Public Shared Function SendEmailviaOutLook(ByVal HostFramework As Act.Framework.ActFramework,
                                               ByVal cContact As Act.Framework.Contacts.Contact,
                                               toList As ArrayList, ccList As ArrayList, bccList As ArrayList, ByVal sEmailBody As String,
                                               ByVal sEmailSubject As String, lCreateHistoryTo As Boolean, ByVal lCreateHistoryCC As Boolean, ByVal lCreateHistoryBCC As Boolean,
                                               ByVal lCreateHistoryCcContactList As Act.Framework.Contacts.ContactList, ByVal lCreateHistoryBccContactList As Act.Framework.Contacts.ContactList,
                                               ByVal lReturnReceipt As Boolean,
                                               ByVal lIsPrivate As Boolean, ByVal sAttachments As String, ByVal lPreview As Boolean,
                                               ByVal HTMLFormat As Boolean, ByVal Images As String()) As Boolean
        'http://www.fmexpense.com/article/10-reasons-why-you-should-not-use-outlook-automation

        'Remember you need to go
        'Project / References / ...
        'Microsoft (and the interop file below)
        'COM / Microsoft Outlook 9.0 Object Library / Version 9.#

        'make sure you have a reference to the Microsoft Outlook 9.0 (2000) COM library of your project
        Try

            Dim stoList = String.Empty
            Dim stoList2 As String
            If toList IsNot Nothing Then
                For Each emailAddress As String In toList
                    stoList2 = emailAddress
                    stoList = stoList & IIf(stoList <> String.Empty, " ; " & stoList2, stoList2 & "")
                Next
            End If

            Dim sccList = String.Empty
            Dim sccList2 As String
            If ccList IsNot Nothing Then
                For Each emailAddress As String In ccList
                    sccList2 = emailAddress
                    sccList = sccList & IIf(sccList <> String.Empty, " ; " & sccList2, sccList2 & "")
                Next
            End If
            Dim sbccList = String.Empty
            Dim sbccList2 As String
            If bccList IsNot Nothing Then
                For Each emailAddress As String In bccList
                    sbccList2 = emailAddress
                    sbccList = sbccList & IIf(sbccList <> String.Empty, " ; " & sbccList2, sbccList2 & "")
                Next
            End If

            Dim myOutlook = New Microsoft.Office.Interop.Outlook.Application()
            Dim newMail As Microsoft.Office.Interop.Outlook.MailItem = myOutlook.CreateItem(Microsoft.Office.Interop.Outlook.OlItemType.olMailItem)

            newMail.To = stoList
            If ccList IsNot Nothing Or ccList IsNot String.Empty Then
                newMail.CC = sccList
            End If
            If bccList IsNot Nothing Or bccList IsNot String.Empty Then
                newMail.BCC = sbccList
            End If
            newMail.Subject = sEmailSubject

            If HTMLFormat Then
                newMail.BodyFormat = Microsoft.Office.Interop.Outlook.OlBodyFormat.olFormatHTML

                If Images IsNot Nothing Then
                    For Each image In Images
                        ' Unlike the other worker, every non-empty image path is attached whether
                        ' or not the body references it, and missing files are not filtered out
                        ' first.
                        If image <> Nothing Then

                            Dim att As Microsoft.Office.Interop.Outlook.Attachment = newMail.Attachments.Add(image)

                            ' This is the same src rewrite as in the report overload. It has to
                            ' come before the HTMLBody assignment below, or the folder paths would
                            ' stay in the item.
                            sEmailBody = Replace(sEmailBody, "src=""" & Directory.GetParent(image).Name.Replace(" ", "%20") & "/" & Path.GetFileName(image) & """", "src=""cid:" & Path.GetFileName(image) & """", 1, -1, CompareMethod.Text)

                        End If
                    Next
                End If
            Else
                newMail.BodyFormat = Microsoft.Office.Interop.Outlook.OlBodyFormat.olFormatPlain
            End If

            If HTMLFormat Then
                newMail.HTMLBody = sEmailBody
            Else
                newMail.Body = sEmailBody
            End If
            For Each line As MySection In Global.Gallanex.Common.Utilities.Strings.SplitDelimitedLine(sAttachments, ",", Chr(34))
                If IO.File.Exists(line.Section) Then
                    newMail.Attachments.Add(line.Section)
                End If
            Next

            ' Add emails into the contacts history.
            Try
                ' History writing has its own Try, so a failure here is logged and the mail is
                ' still displayed or sent afterwards. The records are written before Display or
                ' Send, so they exist even if the user discards the preview or Send throws.
                Dim shistoryContent As String
                If lCreateHistoryTo Then
                    'Create a history
                    shistoryContent = String.Empty
                    ' shistoryContent is "Email sent: '" followed by the subject; for example,
                    ' subject Invoice gives Email sent: 'Invoice. The details come from the item's
                    ' Body as read back from Outlook.
                    shistoryContent = "Email sent: '" + sEmailSubject
                    Dim strDetails As String = String.Empty
                    strDetails = newMail.Body

                    ' The history type is looked up by the name "E-mail Sent", and both times are
                    ' the current moment. The returned history gets Update called on it right
                    ' after creation.
                    Dim oHistory As Act.Framework.Histories.History =
                        HostFramework.Histories.CreateHistory(cContact, Guid.Empty,
                                                              HostFramework.Histories.GetHistoryType("E-mail Sent"), False,
                                                              Date.Now, Date.Now, shistoryContent, strDetails)
                    oHistory.Update()
                End If

                ' CC history needs both the flag and a non-Nothing ccList, but it is written
                ' against lCreateHistoryCcContactList, which may hold different contacts from the
                ' addresses actually on CC.
                If lCreateHistoryCC And ccList IsNot Nothing Then
                    shistoryContent = String.Empty
                    shistoryContent = "Email sent: '" + sEmailSubject
                    Dim strDetails As String = String.Empty
                    strDetails = newMail.Body

                    Dim oHistoryCC As Act.Framework.Histories.History =
                        HostFramework.Histories.CreateHistory(lCreateHistoryCcContactList, Guid.Empty,
                                                              HostFramework.Histories.GetHistoryType("E-mail Sent"), False,
                                                              Date.Now, Date.Now, shistoryContent, strDetails, Nothing)
                    oHistoryCC.Update()
                End If
                ' BCC follows the same rule: the flag plus a non-Nothing bccList are required, and
                ' the record goes on lCreateHistoryBccContactList.
                If lCreateHistoryBCC And bccList IsNot Nothing Then
                    shistoryContent = String.Empty
                    shistoryContent = "Email sent: '" + sEmailSubject
                    Dim strDetails As String = String.Empty
                    strDetails = newMail.Body

                    Dim oHistoryBCC As Act.Framework.Histories.History =
                        HostFramework.Histories.CreateHistory(lCreateHistoryBccContactList, Guid.Empty,
                                                              HostFramework.Histories.GetHistoryType("E-mail Sent"), False,
                                                              Date.Now, Date.Now, shistoryContent, strDetails, Nothing)
                    oHistoryBCC.Update()
                End If
            Catch ex As Exception
                LogError.Write(ex, "SendEmailviaOutLook: Final:CreateHistory")
            End Try

            If lPreview Then
                newMail.Display()
            Else
                newMail.Send()
            End If

            Return True

        Catch ex As Exception
            LogError.Write(ex, "SendEmailviaOutLook: Final")
        End Try

        Return False
    End Function

    ''' <summary>
    ''' Convenience overload that fixes the port at 25 and forwards every other argument unchanged.
    ''' </summary>
    Public Shared Function SendEmailviaSMTP(ByVal cContact As Act.Framework.Contacts.Contact,
                                             ByVal sMessageBody As String, ByVal sEmailSubject As String,
                                             ByVal sFromAddress As String, ByVal sSMTPClient As String,
                                             ByVal sSMTPUserName As String, ByVal sSMTPPassword As String, EnableSSL As Boolean) As Boolean
        Return SendEmailviaSMTP(cContact, sMessageBody, sEmailSubject, sFromAddress, sSMTPClient,
                                sSMTPUserName, sSMTPPassword, 25, EnableSSL)
    End Function

    ''' <summary>
    ''' Sends an HTML message over SMTP to a contact's business e-mail address. Unlike the logging
    ''' SMTP overload, it has no test mode, always marks the body as HTML and always sets the port
    ''' from portNumber.
    ''' </summary>
    Public Shared Function SendEmailviaSMTP(ByVal cContact As Act.Framework.Contacts.Contact,
                                              ByVal sMessageBody As String, ByVal sEmailSubject As String,
                                              ByVal sFromAddress As String, ByVal sSMTPClient As String,
                                              ByVal sSMTPUserName As String, ByVal sSMTPPassword As String, ByVal portNumber As Integer, EnableSSL As Boolean) As Boolean
        Dim oMessage As Net.Mail.MailMessage = Nothing
        Dim net As System.Net.Mail.SmtpClient = Nothing
        Try
            oMessage = New Net.Mail.MailMessage

            oMessage.Subject = sEmailSubject
            ' A Nothing address returns False at once, and the Finally block still disposes the
            ' message already created. A Nothing contact throws here and ends in the general
            ' Catch.
            Dim strEmailAddress As String = CStr(cContact.Fields("TBL_CONTACT.BUSINESS_EMAIL", True))
            If strEmailAddress Is Nothing Then Return False

            ' To.Add parses the address string, so a malformed value throws FormatException and
            ' triggers the address-format message box below.
            oMessage.To.Add(strEmailAddress)
            oMessage.From = New System.Net.Mail.MailAddress(sFromAddress)
            oMessage.Body = sMessageBody
            oMessage.IsBodyHtml = True

            net = New System.Net.Mail.SmtpClient(sSMTPClient)
            net.Credentials = New System.Net.NetworkCredential(sSMTPUserName, sSMTPPassword)
            net.Port = portNumber
            Try
                ' SSL can only be switched on here, never off. A failure is logged, and the send
                ' continues.
                If EnableSSL Then net.EnableSsl = EnableSSL
            Catch ex As Exception
                LogError.Write(ex, "smtp.EnableSsl = EnableSSL")
            End Try
            net.Send(oMessage)
            Return True

        Catch ex As System.Net.Mail.SmtpException
            ' SMTP and format errors are shown to the user in a message box but are not written to
            ' the error log; only other exceptions are logged. Every failure ends at the False
            ' return below.
            MessageBox.Show(ex.StatusCode.ToString & ": " & ex.Message & ControlChars.NewLine & ControlChars.NewLine & ex.ToString, "Send Email Failed")
        Catch ex As System.FormatException
            MessageBox.Show("FormatException: Check the email addresses..." & ControlChars.NewLine & "  They should all be of the form ""<Name>@<Address>""" & ControlChars.NewLine & "  Use "","" to separate multiple addresses", "Email addresses not formatted correctly.")
        Catch ex As Exception
            LogError.Write(ex, "SendEmailviaSMTP")
        Finally
            ' Disposal runs on every path, including the early return for a missing address.
            If oMessage IsNot Nothing Then oMessage.Dispose()
            If net IsNot Nothing Then net.Dispose()
        End Try
        Return False
    End Function

End Class 'Email
