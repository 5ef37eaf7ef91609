' Report's e-mail, FTP and printer steps after an automatic run, joined from 019's copy of Report (018's AutoRun
' calls them, with its run's log file first; frmRunAdministrator's test e-mail adds the SSL switch). The e-mail
' settings are read where 018's usrReportOptions saves them.
Imports Gallanex.Common.Utilities
Imports System.IO
Imports System.Windows.Forms
Imports System.Net.Mail
Imports System.Drawing.Printing

Partial Public Class Report
    ''' <summary>
    ''' Sends the exported file on: e-mail first, as body or attachment according to EMAILOption,
    ''' then FTP. Each step catches its own errors, so a failed e-mail does not stop the FTP copy.
    ''' In TestMode, failures show a message box instead of being logged and e-mailed. When
    ''' ReportFileName does not exist, only an admin error e-mail is sent.
    ''' </summary>
    Public Shared Sub PostPrintAction(ByVal Logger As ReportLogFile,
                                      ByVal StartUpRow As DataRow,
                                      ByVal ReportRow As DataRow,
                                      ByVal ReportFileName As String,
                                      ByVal TestMode As Boolean,
                                      ByVal TestModeEmail As String)
        Try
            'Create the name of the Export file. We have to build up the name because we are exporting more than one file if there 
            'is a FileNameBookMark01 assigned in the Query. Otherwise the file name may be static and we just use the datarow returned.

            If IO.File.Exists(ReportFileName) Then

                Dim PrefStandalone As New Preferences_StandAlone(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & GallanexEnumorators.GallanexSupportFolder & My.Application.Info.AssemblyName & "\")

                Dim emailclient As ExportOptions.EmailClient = ExportOptions.EmailClient.OutLook
                If PrefStandalone.GetValue("EmailClient") Is String.Empty Then PrefStandalone.SetValue("EmailClient", CStr(0))
                ' "0", or no setting (which is stored as "0"), selects SMTP; any other value
                ' selects Outlook.
                If PrefStandalone.GetValue("EmailClient") = "0" Then
                    emailclient = ExportOptions.EmailClient.SMTP
                Else
                    emailclient = ExportOptions.EmailClient.OutLook
                End If

                If StartUpRow("EMAILEmail") = True Then
                    ' EMAILOption 0 sends the file as the message body and 1 as an attachment.
                    ' Other values send no e-mail.
                    If StartUpRow("EMAILOption") = 0 Then
                        'EMAIL BOX
                        If ReportFileName.ToUpper.EndsWith(".HTML") Then
                            Try

                                'Email this file
                                Dim Emailto As String = StartUpRow("EMAILTo")
                                Dim Emailcc As String = StartUpRow("EMAILCc")
                                Dim Emailbcc As String = StartUpRow("EMAILBcc")
                                Dim BodySubject As String = StartUpRow("EMAILSubject")
                                ' BodyAsHTML is a String holding "True", then "False" below. It is
                                ' passed as EMAILAsPlaintext, so the final "False" sends this
                                ' message as HTML.
                                Dim BodyAsHTML As String = True
                                Dim BodyHTML As String = StartUpRow("EMAILBodyHTML")
                                'Use the html from the file
                                BodyHTML = Global.Gallanex.Common.Utilities.Computer.GetTextFromFile(ReportFileName)
                                BodyAsHTML = False
                                Dim BodyText As String = StartUpRow("EMAILBodyText")

                                'Get the images from the folder
                                Dim folderName As String = IO.Directory.GetParent(ReportFileName).FullName & "\" & System.IO.Path.GetFileNameWithoutExtension(ReportFileName) & "_files\"
                                ' With no images folder, the array keeps one Nothing slot, which
                                ' the Outlook sender skips.
                                Dim images(0) As String
                                If System.IO.Directory.Exists(folderName) Then
                                    Dim pngFiles() As String = System.IO.Directory.GetFiles(folderName, "*.png")
                                    Dim jpgFiles() As String = System.IO.Directory.GetFiles(folderName, "*.jpg")
                                    Dim gifFiles() As String = System.IO.Directory.GetFiles(folderName, "*.gif")
                                    Dim bmpFiles() As String = System.IO.Directory.GetFiles(folderName, "*.bmp")
                                    Dim tifFiles() As String = System.IO.Directory.GetFiles(folderName, "*.tif")
                                    Dim numberOfItems As Integer = 0
                                    numberOfItems = pngFiles.Length
                                    numberOfItems = numberOfItems + jpgFiles.Length
                                    numberOfItems = numberOfItems + gifFiles.Length
                                    numberOfItems = numberOfItems + bmpFiles.Length
                                    numberOfItems = numberOfItems + tifFiles.Length
                                    ' The sum minus one is the upper bound that ReDim expects.
                                    ' Example: two PNG files and one GIF give 3 - 1 = 2, so three
                                    ' slots; an empty folder gives -1, a zero-length array.
                                    numberOfItems = numberOfItems - 1
                                    ReDim images(numberOfItems)
                                    Dim curCount As Integer = 0
                                    Dim output As String
                                    ' Files are added in PNG, JPG, GIF, BMP, TIF order, each group
                                    ' in GetFiles order.
                                    For Each output In pngFiles
                                        images(curCount) = output
                                        curCount = curCount + 1
                                    Next output
                                    For Each output In jpgFiles
                                        images(curCount) = output
                                        curCount = curCount + 1
                                    Next output
                                    For Each output In gifFiles
                                        images(curCount) = output
                                        curCount = curCount + 1
                                    Next output
                                    For Each output In bmpFiles
                                        images(curCount) = output
                                        curCount = curCount + 1
                                    Next output
                                    For Each output In tifFiles
                                        images(curCount) = output
                                        curCount = curCount + 1
                                    Next output
                                End If

                                'Merge the report values into the subject and body
                                If Not ReportRow Is Nothing Then
                                    BodySubject = MergeStringUsingBrackets(StartUpRow("EMAILSubject"), ReportRow)
                                    BodyHTML = MergeHTMLUsingBrackets(StartUpRow("EMAILBodyHTML"), ReportRow)
                                    BodyText = MergeStringUsingBrackets(StartUpRow("EMAILBodyText"), ReportRow)
                                End If

                                Dim FromAddress As String = PrefStandalone.GetValue("FromAddress")
                                ' Body mode attaches no file. The images reach only the Outlook
                                ' path, as the SMTP sender takes no image list.
                                Dim SMTPAttachment As String = String.Empty

                                ' Server, user name and password are stored encrypted; the port is
                                ' stored as plain text.
                                Dim SMTPClient As String = Global.Gallanex.Common.Utilities.Security.Decrypt(PrefStandalone.GetValue("SMTPClient"))
                                Dim SMTPUserName As String = Global.Gallanex.Common.Utilities.Security.Decrypt(PrefStandalone.GetValue("SMTPUserName"))
                                Dim SMTPPassword As String = Global.Gallanex.Common.Utilities.Security.Decrypt(PrefStandalone.GetValue("SMTPPassword"))
                                Dim SMTPPort As String = PrefStandalone.GetValue("SMTPPort")


                                If emailclient = ExportOptions.EmailClient.OutLook Then
                                    ' TestMode is passed as both the preview and the test flag, so
                                    ' a test run opens the message in Outlook with its real
                                    ' recipients instead of sending it.
                                    SendReportEmailviaOutLook(ReportFileName, Emailto, Emailcc, Emailbcc, BodySubject, BodyHTML, BodyText, BodyAsHTML, FromAddress, SMTPAttachment, SMTPClient, SMTPUserName, SMTPPassword, images, TestMode, TestMode)
                                Else
                                    ' On SMTP, a test run replaces every recipient with
                                    ' TestModeEmail.
                                    SendReportEmailviaSMTP(Logger, ReportFileName, Emailto, Emailcc, Emailbcc, BodySubject, BodyHTML, BodyText, BodyAsHTML, FromAddress, SMTPAttachment, SMTPClient, SMTPPort, SMTPUserName, SMTPPassword, TestMode, TestModeEmail, PrefStandalone.GetValue("EnableSsl") = "TRUE")
                                End If
                            Catch ex As Exception
                                If TestMode Then
                                    MessageBox.Show("Email As Body" & vbCr & vbCr & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Else
                                    LogError.Write(ex, "Email As Body")
                                    EmailError(Logger, ex, "Email As Body", StartUpRow("EMAILOption").ToString)
                                End If
                            End Try
                        Else
                            If TestMode Then
                                MessageBox.Show("Error in Email As Body: The file type must be set to 'EMAIL - Email Body", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Else
                                LogError.Write(New Exception("Error in Email As Body: The file type must be set to 'EMAIL - Email Body"), "Email As Body")
                                EmailError(Logger, New Exception("Error in Email As Body: The file type must be set to 'EMAIL - Email Body"), "Email As Body", StartUpRow("EMAILOption").ToString)
                            End If
                        End If

                    ElseIf StartUpRow("EMAILOption") = 1 Then
                        'AS ATTACHMENT
                        Try

                            'Email this file
                            Dim Emailto As String = StartUpRow("EMAILTo")
                            Dim Emailcc As String = StartUpRow("EMAILCc")
                            Dim Emailbcc As String = StartUpRow("EMAILBcc")
                            Dim BodySubject As String = StartUpRow("EMAILSubject")

                            Dim BodyHTML As String = StartUpRow("EMAILBodyHTML")
                            Dim BodyText As String = StartUpRow("EMAILBodyText")

                            'Merge the report values into the subject and body
                            If Not ReportRow Is Nothing Then
                                BodySubject = MergeStringUsingBrackets(StartUpRow("EMAILSubject"), ReportRow)
                                BodyHTML = MergeHTMLUsingBrackets(StartUpRow("EMAILBodyHTML"), ReportRow)
                                BodyText = MergeStringUsingBrackets(StartUpRow("EMAILBodyText"), ReportRow)
                            End If


                            Dim FromAddress As String = PrefStandalone.GetValue("FromAddress")

                            Dim SMTPAttachment As String = ReportFileName

                            'Rename the file to the given description.
                            If Not StartUpRow("EMAILAttachmentName") = String.Empty Then
                                ' A non-empty EMAILAttachmentName copies the file beside the
                                ' original under that name, keeping the original extension and
                                ' overwriting any earlier copy. The copy stays on disk, and only
                                ' it is attached.
                                Dim NewFileName As String = Global.Gallanex.Common.Utilities.Computer.JustPath(ReportFileName) + "\" + StartUpRow("EMAILAttachmentName") + Global.Gallanex.Common.Utilities.Computer.JustExtension(ReportFileName)
                                IO.File.Copy(ReportFileName, NewFileName, True)
                                SMTPAttachment = NewFileName
                            End If


                            ' This "True" reaches EMAILAsPlaintext, so attachment mails go out
                            ' with the plain EMAILBodyText body, not EMAILBodyHTML.
                            Dim BodyAsHTML As String = True

                            Dim SMTPClient As String = Global.Gallanex.Common.Utilities.Security.Decrypt(PrefStandalone.GetValue("SMTPClient"))
                            Dim SMTPUserName As String = Global.Gallanex.Common.Utilities.Security.Decrypt(PrefStandalone.GetValue("SMTPUserName"))
                            Dim SMTPPassword As String = Global.Gallanex.Common.Utilities.Security.Decrypt(PrefStandalone.GetValue("SMTPPassword"))
                            Dim SMTPPort As String = PrefStandalone.GetValue("SMTPPort")

                            If emailclient = ExportOptions.EmailClient.OutLook Then
                                SendReportEmailviaOutLook(ReportFileName, Emailto, Emailcc, Emailbcc, BodySubject, BodyHTML, BodyText, BodyAsHTML, FromAddress, SMTPAttachment, SMTPClient, SMTPUserName, SMTPPassword, Nothing, TestMode, TestMode)

                            Else
                                SendReportEmailviaSMTP(Logger, ReportFileName, Emailto, Emailcc, Emailbcc, BodySubject, BodyHTML, BodyText, BodyAsHTML, FromAddress, SMTPAttachment, SMTPClient, SMTPPort, SMTPUserName, SMTPPassword, TestMode, TestModeEmail, PrefStandalone.GetValue("EnableSsl") = "TRUE")
                            End If

                        Catch ex As Exception
                            If TestMode Then
                                MessageBox.Show("Email As attachment" & vbCr & vbCr & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

                            Else
                                LogError.Write(ex, "Email As attachment")
                                EmailError(Logger, ex, "Email as attachment", StartUpRow("EMAILOption").ToString)
                            End If
                        End Try
                    End If
                End If

                'FTP copy 
                If StartUpRow("FTPCopy") = True Then
                    Try

                        ' The FTP copy uploads ReportFileName itself, never the renamed attachment
                        ' copy. Server, user name and password come from the schedule row, not
                        ' from the preferences.
                        Dim lFTPServer As String = Global.Gallanex.Common.Utilities.Security.Decrypt(StartUpRow("FTPServer"))
                        Dim lFTPUserName As String = Global.Gallanex.Common.Utilities.Security.Decrypt(StartUpRow("FTPUserName"))
                        Dim lFTPPassword As String = Global.Gallanex.Common.Utilities.Security.Decrypt(StartUpRow("FTPPassword"))

                        'Send the file
                        Dim ftpclient As New Global.Gallanex.Common.Utilities.FTP.FTPclient(Global.Gallanex.Common.Utilities.Security.Decrypt(StartUpRow("FTPServer")), Global.Gallanex.Common.Utilities.Security.Decrypt(StartUpRow("FTPUserName")), Global.Gallanex.Common.Utilities.Security.Decrypt(StartUpRow("FTPPassword")))
                        ftpclient.Upload(ReportFileName, "")
                    Catch ex As Exception
                        If TestMode Then
                            MessageBox.Show("FTP Copy" & vbCr & vbCr & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

                        Else
                            LogError.Write(ex, "FTP Copy")
                            EmailError(Logger, ex, "FTPCopy", StartUpRow("FTPCopy").ToString)
                        End If
                    End Try
                End If

            Else
                ' The admin e-mail is the only trace when the export left no file.
                EmailError(Logger, New Exception("File was not generated. Unknown error"), "PostPrintAction", ReportFileName)
            End If


        Catch ex As Exception
            EmailError(Logger, ex, "AutoRunReport", StartUpRow("ReportXfile"))
        End Try
    End Sub

    Friend Shared Sub EmailError(ByVal Logger As ReportLogFile, ByVal myException As Exception, ByVal sDescription As String, ByVal ReportFileName As String)
        ' Logs the error, then e-mails sDescription to the administrator over SMTP, whatever
        ' EmailClient says. It catches everything, so it can be called from catch blocks. No
        ' e-mail is sent when PrinterStatus.Override is "TRUE" or any SMTP setting is empty. The
        ' third argument appears in the log line.
        Try
            ' This overwrites Source on the exception object the caller passed in.
            myException.Source = "frmImpactReportDesigner:GetPrinterStatus"
            LogError.Write(myException, "EmailError: " & sDescription & ". Reportx: " & ReportFileName)
            Logger.Write(" EmailError : " & sDescription & " : " & myException.Message)


            Dim PrefStandalone As New Preferences_StandAlone(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & GallanexEnumorators.GallanexSupportFolder & My.Application.Info.AssemblyName & "\")

            'Set the default values if it does not exists
            If PrefStandalone.GetValue("EmailClient") Is String.Empty Then PrefStandalone.SetValue("EmailClient", CStr(0))

            If Not PrefStandalone.GetValue("PrinterStatus.Override") = "TRUE" Then
                ' The check is on the stored, still-encrypted values.
                If PrefStandalone.GetValue("SMTPClient") = String.Empty Or PrefStandalone.GetValue("SMTPUserName") = String.Empty Or PrefStandalone.GetValue("SMTPPassword") = String.Empty Then
                    Dim myExcep As New System.Exception("SMTPClient, SMTPUserName or SMTPPassword is missing. Could not send admin error email!")
                    myExcep.Source = "EmailError"
                    LogError.Write(myExcep, "SMTPClient, SMTPUserName or SMTPPassword is missing. Could not send admin error email!")
                    Exit Sub
                End If

                'Get the Email Info
                Dim Emailto As String = PrefStandalone.GetValue("EmailAddress")
                ' The body is only sDescription; the exception text goes to the log, not into the
                ' e-mail.
                Dim BodyText As String = sDescription
                Dim BodySubject As String = PrefStandalone.GetValue("EmailSubject")
                Dim FromAddress As String = PrefStandalone.GetValue("FromAddress")
                Dim SMTPClient As String = Global.Gallanex.Common.Utilities.Security.Decrypt(PrefStandalone.GetValue("SMTPClient"))
                Dim SMTPUserName As String = Global.Gallanex.Common.Utilities.Security.Decrypt(PrefStandalone.GetValue("SMTPUserName"))
                Dim SMTPPassword As String = Global.Gallanex.Common.Utilities.Security.Decrypt(PrefStandalone.GetValue("SMTPPassword"))

                SendErrorEmailviaSMTP(ReportFileName, Emailto, BodyText, BodySubject, FromAddress, SMTPClient, SMTPUserName, SMTPPassword)
            End If

        Catch ex As Exception
            LogError.Write(ex, "EmailError")
        End Try

    End Sub


    Public Shared Function SendErrorEmailviaSMTP(ByVal ReportFileName As String,
                                                  ByVal sEmailAddress As String,
                                                  ByVal sMessageBody As String,
                                                  ByVal sEmailSubject As String,
                                                  ByVal sFromAddress As String,
                                                  ByVal sSMTPClient As String,
                                                  ByVal sSMTPUserName As String,
                                                  ByVal sSMTPPassword As String) As Boolean
        ' This function will mail the error to the administrator.  Set up the outgoing mail
        ' properties and use SMTP to send it.

        Try
            ' Returns True only when the message was handed to the server. Every failure is logged
            ' and gives False.
            Dim Letter As New MailMessage

            Letter.Subject = sEmailSubject
            If sEmailAddress Is Nothing Then
                Return False
            Else
                ' MailAddressCollection.Add accepts a comma-separated list. An empty address
                ' throws and ends up in the general handler.
                Letter.To.Add(sEmailAddress)
            End If

            Dim myFROMValues As New MailAddress(sFromAddress)
            Letter.From = myFROMValues
            Letter.Body = sMessageBody
            ' The description is sent as HTML, so markup characters in it are interpreted.
            Letter.IsBodyHtml = True

            ' No port is set, so the SmtpClient default applies, while SendReportEmailviaSMTP
            ' honours SMTPPort.
            Dim Mailserver As New System.Net.Mail.SmtpClient(sSMTPClient)
            Mailserver.Credentials = New System.Net.NetworkCredential(sSMTPUserName, sSMTPPassword)
            Mailserver.Send(Letter)

            Return True

        Catch smtpEx As SmtpException
            LogError.Write(smtpEx, smtpEx.StatusCode.ToString & ": " & smtpEx.Message & vbCrLf & vbCrLf & smtpEx.ToString)
        Catch FormatEx As FormatException
            LogError.Write(FormatEx, "FormatException: Check the email addresses.  They should all be of the form '<Name>@<Address>'.  Use a comma to separate multiple addresses")
        Catch ex As Exception
            LogError.Write(ex, "SendErrorEmailviaSMTP")
        End Try

        Return False
    End Function


    Public Shared Function SendReportEmailviaSMTP(ByVal Logger As ReportLogFile,
                                                  ByVal ReportFileName As String,
                                                  ByVal Emailto As String,
                                                  ByVal Emailcc As String,
                                                  ByVal Emailbcc As String,
                                                  ByVal EmailSubject As String,
                                                  ByVal BodyHTML As String,
                                                  ByVal BodyText As String,
                                                  ByVal EMAILAsPlaintext As Boolean,
                                                  ByVal EmailFrom As String,
                                                  ByVal EMAILAttachment As String,
                                                  ByVal SMTPClient As String,
                                                  ByVal SMTPPort As String,
                                                  ByVal SMTPUserName As String,
                                                  ByVal SMTPPassword As String,
                                                  ByVal TestMode As Boolean,
                                                  ByVal TestModeEmailTo As String,
                                                  ByVal EnableSsl As Boolean) As Boolean
        ' Returns True only when sent. Failures are logged, shown in a message box only in
        ' TestMode, and return False. Addresses in each list are separated by ";".
        Try

            Dim Letter As New MailMessage
            If Emailto Is Nothing Then
                Return False
            Else
                If TestMode Then
                    ' In test mode an empty TestModeEmailTo sends nothing, and CC and BCC are
                    ' dropped.
                    If TestModeEmailTo = String.Empty Then Return False
                    Dim emailArray As String() = TestModeEmailTo.Split(";")
                    For Each email As String In emailArray
                        Letter.To.Add(email)
                    Next
                Else
                    ' A trailing ";" leaves an empty entry, which Add rejects, so the message is
                    ' not sent.
                    Dim emailArray As String() = Emailto.Split(";")
                    For Each email As String In emailArray
                        Letter.To.Add(email)
                    Next
                    'Carbon copy email address
                    If Not Emailcc Is String.Empty Then
                        emailArray = Emailcc.Split(";")
                        For Each email As String In emailArray
                            Letter.CC.Add(email)
                        Next
                    End If
                    'Blind carbon copy email address
                    If Not Emailbcc Is String.Empty Then
                        emailArray = Emailbcc.Split(";")
                        For Each email As String In emailArray
                            Letter.Bcc.Add(email)
                        Next
                    End If
                End If
            End If
            Letter.Subject = EmailSubject
            Letter.From = New MailAddress(EmailFrom)
            ' A missing or empty attachment path sends the message without an attachment and
            ' without any error.
            If System.IO.File.Exists(EMAILAttachment) Then
                Dim attachFile As New System.Net.Mail.Attachment(EMAILAttachment)
                Letter.Attachments.Add(attachFile)
            End If

            'Body As html or plain text
            Letter.IsBodyHtml = Not EMAILAsPlaintext
            If Letter.IsBodyHtml Then
                Letter.Body = BodyHTML
            Else
                Letter.Body = BodyText
            End If

            Dim Mailserver As New System.Net.Mail.SmtpClient(SMTPClient)
            Mailserver.Credentials = New System.Net.NetworkCredential(SMTPUserName, SMTPPassword)
            ' A non-numeric SMTPPort leaves the client's default port.
            If IsNumeric(SMTPPort) Then
                Mailserver.Port = Convert.ToInt32(SMTPPort)
            End If
            Mailserver.EnableSsl = EnableSsl
            Mailserver.Send(Letter)
            Letter.Dispose()
            Logger.Write(" SendReportEmailviaSMTP : sent " & ReportFileName)
            Return True

        Catch smtpEx As SmtpException
            LogError.Write(smtpEx, smtpEx.StatusCode.ToString & ": " & smtpEx.Message & vbCrLf & vbCrLf & smtpEx.ToString)
            If TestMode Then
                If Not smtpEx.InnerException Is Nothing Then
                    If Not smtpEx.InnerException.InnerException Is Nothing Then
                        MessageBox.Show(
                        "SmtpException: " & smtpEx.InnerException.Message & vbCr &
                        vbCr &
                        "InnerException: " & smtpEx.InnerException.InnerException.Message,
                        "Impact",
                        MessageBoxButtons.OK,
                        MessageBoxIcon.Error)
                    Else
                        MessageBox.Show(
                        "SmtpException: " & smtpEx.InnerException.Message,
                        "Impact",
                        MessageBoxButtons.OK,
                        MessageBoxIcon.Error)
                    End If
                Else
                    MessageBox.Show(
                    "SmtpException: " & smtpEx.Message,
                    "Impact",
                    MessageBoxButtons.OK,
                    MessageBoxIcon.Error)
                End If
            End If
        Catch FormatEx As FormatException
            LogError.Write(FormatEx, "FormatException: Check the email addresses.  They should all be of the form '<Name>@<Address>'.  Use a comma to separate multiple addresses")
            If TestMode Then
                If Not FormatEx.InnerException Is Nothing Then
                    MessageBox.Show(
                    "FormatException: " & FormatEx.InnerException.Message,
                    "Impact",
                    MessageBoxButtons.OK,
                    MessageBoxIcon.Error)
                Else
                    MessageBox.Show(
                    "FormatException: " & FormatEx.Message,
                    "Impact",
                    MessageBoxButtons.OK,
                    MessageBoxIcon.Error)
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "SendReportEmailviaSMTP")
            Logger.Write(" SendReportEmailviaSMTP : " & ex.Message)
            If TestMode Then
                If Not ex.InnerException Is Nothing Then
                    MessageBox.Show(
                    "Exception: " & ex.InnerException.Message,
                    "Impact",
                    MessageBoxButtons.OK,
                    MessageBoxIcon.Error)
                Else
                    MessageBox.Show(
                    "Exception: " & ex.Message,
                    "Impact",
                    MessageBoxButtons.OK,
                    MessageBoxIcon.Error)
                End If
            End If
        End Try

        Return False

    End Function

    Public Shared Function SendReportEmailviaOutLook(ByVal ReportFileName As String,
                                                     ByVal sEmailAddress As String,
                                                     ByVal ccList As String,
                                                     ByVal bccList As String,
                                                     ByVal sEmailSubject As String,
                                                     ByVal BodyHTML As String,
                                                     ByVal BodyText As String,
                                                     ByVal EMAILAsPlaintext As Boolean,
                                                     ByVal EmailFrom As String,
                                                     ByVal EMAILAttachment As String,
                                                     ByVal SMTPClient As String,
                                                     ByVal SMTPUserName As String,
                                                     ByVal SMTPPassword As String,
                                                     ByVal images As String(),
                                                     ByVal lPreview As Boolean,
                                                     ByVal TestMode As Boolean) As Boolean

        ' Sends or previews through an Outlook instance created by COM late binding. If that
        ' ProgID is not registered, CreateObject throws and the method returns False.
        Try

            ' This function will send an Outlook email with the current report attached to it.
            ' It requires a referance to: Microsoft Outlook 14.0 Object Library
            Dim appOutLook As Object = CreateObject("Outlook.Application.15")

            Dim letter As Microsoft.Office.Interop.Outlook.MailItem = appOutLook.CreateItem(Microsoft.Office.Interop.Outlook.OlItemType.olMailItem)
            letter.To = sEmailAddress
            If ccList IsNot Nothing OrElse ccList IsNot String.Empty Then
                letter.CC = ccList
            End If
            If bccList IsNot Nothing OrElse bccList IsNot String.Empty Then
                letter.BCC = bccList
            End If
            letter.Subject = sEmailSubject
            If Not images Is Nothing Then
                For Each imageFile As String In images
                    ' Nothing entries, such as the placeholder slot from PostPrintAction, are
                    ' skipped.
                    If imageFile <> Nothing Then
                        Dim attach As Microsoft.Office.Interop.Outlook.Attachment = letter.Attachments.Add(imageFile)
                        ' Rewrites each relative image source to a cid: reference by file name.
                        ' Example: C:\Out\Sales Q1_files\img1.png turns
                        ' src="Sales%20Q1_files/img1.png" into src="cid:img1.png". Only spaces are
                        ' re-encoded, so a folder name with other escaped characters will not
                        ' match.
                        BodyHTML = BodyHTML.Replace("src=""" & Directory.GetParent(imageFile).Name.Replace(" ", "%20") & "/" & System.IO.Path.GetFileName(imageFile) & """", "src=""cid:" & System.IO.Path.GetFileName(imageFile) & """")
                    End If
                Next
            End If
            If EMAILAsPlaintext = False Then
                letter.BodyFormat = Microsoft.Office.Interop.Outlook.OlBodyFormat.olFormatHTML
                letter.HTMLBody = BodyHTML
            Else
                letter.BodyFormat = Microsoft.Office.Interop.Outlook.OlBodyFormat.olFormatPlain
                letter.Body = BodyText
            End If

            ' EMAILAttachment may list several paths separated by commas, with double quotes
            ' around paths that contain commas. Only paths that exist are attached.
            For Each item As Object In Global.Gallanex.Common.Utilities.Strings.SplitDelimitedLine(EMAILAttachment, ",", Chr(34))
                If IO.File.Exists(DirectCast(item, MySection).Section) Then

                    letter.Attachments.Add(DirectCast(item, MySection).Section)
                End If
            Next



            ' Preview opens the message for the user; otherwise it is sent at once.
            If lPreview Then
                letter.Display()
            Else
                letter.Send()
            End If

            Return True

        Catch smtpEx As SmtpException
            LogError.Write(smtpEx, smtpEx.StatusCode.ToString & ": " & smtpEx.Message & vbCrLf & vbCrLf & smtpEx.ToString)
            If TestMode Then
                If Not smtpEx.InnerException Is Nothing Then
                    MessageBox.Show(
                        "SmtpException: " & smtpEx.InnerException.Message & vbCr &
                        vbCr &
                        "Try restarting the PC to correct this issue.",
                        "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    MessageBox.Show(
                        "SmtpException: " & smtpEx.Message & vbCr &
                        vbCr &
                        "Try restarting the PC to correct this issue.",
                        "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If
        Catch FormatEx As FormatException
            LogError.Write(FormatEx, "FormatException: Check the email addresses.  They should all be of the form '<Name>@<Address>'.  Use a comma to separate multiple addresses")
            If TestMode Then
                If Not FormatEx.InnerException Is Nothing Then
                    MessageBox.Show(
                        "FormatException: " & FormatEx.InnerException.Message & vbCr &
                        vbCr &
                        "Try restarting the PC to correct this issue.",
                        "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    MessageBox.Show(
                        "FormatException: " & FormatEx.Message & vbCr &
                        vbCr &
                        "Try restarting the PC to correct this issue.",
                        "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "SendReportEmailviaOutLook")
            If TestMode Then
                If Not ex.InnerException Is Nothing Then
                    MessageBox.Show(
                        "Exception: " & ex.InnerException.Message & vbCr &
                        vbCr &
                        "Try restarting the PC to correct this issue.",
                        "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    MessageBox.Show(
                        "Exception: " & ex.Message & vbCr &
                        vbCr &
                        "Try restarting the PC to correct this issue.",
                        "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If
        End Try

        Return False
    End Function



    ''' <summary>
    ''' Queries WMI's Win32_Printer on this machine and returns the status of the first printer
    ''' whose Name equals PrinterName. The raw PrinterStatus number is returned as the enum, so the
    ''' enum's values must match WMI's, for example 3 for idle. No match gives PrinterUnknown, which
    ''' AutoRun keeps retrying. Exceptions are not caught here; they reach AutoRun's outer handler.
    ''' </summary>
    Public Shared Function GetPrinterStatus(ByVal PrinterName As String) As ExportOptions.PrinterStatus
        Dim strComputer As String = "localhost"
        Dim objWMIService As Object = GetObject("winmgmts://" & strComputer)
        Dim colPrinters As Object = objWMIService.InstancesOf("win32_Printer")
        Dim PrnStat As ExportOptions.PrinterStatus
        PrnStat = ExportOptions.PrinterStatus.PrinterUnknown
        For Each objprinter As Object In colPrinters
            If PrinterName = objprinter.Name Then
                Return objprinter.PrinterStatus
            End If
        Next
        Return PrnStat
    End Function


    Public Shared Function MergeStringUsingBrackets(ByVal RawTextString As String, ByVal ReportRow As DataRow) As String
        Dim MergedString = ""
        Try
            ' Plain-text markers look like <<Name>>.
            MergedString = MergeStringUsingBrackets(RawTextString, ReportRow, "<<", ">>")

            Return MergedString

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Shared Function MergeHTMLUsingBrackets(ByVal RawTextString As String, ByVal ReportRow As DataRow) As String
        Dim MergedString = ""

        Try
            ' In HTML bodies the markers appear entity-encoded, e.g. &lt;&lt;Name&gt;&gt;, so
            ' those are the brackets searched for.
            MergedString = MergeStringUsingBrackets(RawTextString, ReportRow, "&lt;&lt;", "&gt;&gt;")

            Return MergedString

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Replaces each LeftBracket name RightBracket marker with the matching column of ReportRow,
    ''' always working from the first left bracket left in the text. Any exception is logged and
    ''' becomes an empty string; this overload never throws.
    ''' </summary>
    Public Shared Function MergeStringUsingBrackets(ByVal RawTextString As String, ByVal ReportRow As DataRow, ByVal LeftBracket As String, ByVal RightBracket As String) As String
        Try

            Dim stind = -1
            Dim endind = -1
            Dim fieldname = ""

            'First look for a switched
            Do Until RawTextString.IndexOf(LeftBracket) = -1
                endind = -1
                stind = -1

                stind = RawTextString.IndexOf(LeftBracket)
                endind = RawTextString.IndexOf(RightBracket, stind + LeftBracket.Length)

                ' A left bracket with no right bracket after it would be found again on every
                ' pass, so the loop stops here and the marker stays in the text as typed.
                If Not stind = -1 And Not endind = -1 Then
                    ' The length is end minus start minus the right bracket's length, which equals
                    ' the field name's length only because both bracket pairs passed in are the
                    ' same length. Example: "Dear <<Name>>" gives start 5, end 11 and length 11 -
                    ' 5 - 2 = 4, so "Name". The right bracket is searched for after the left one,
                    ' so a right bracket earlier in the text does not end the field.
                    fieldname = RawTextString.Substring(stind + LeftBracket.Length, endind - stind - RightBracket.Length)
                    'Look for the variable is available
                    If ReportRow.Table.Columns.Contains(fieldname) Then

                        ' Replace swaps every copy of the same marker in one pass. The row value
                        ' is converted to String implicitly, so a DBNull value throws and the
                        ' whole merge returns an empty string.
                        RawTextString = RawTextString.Replace(LeftBracket & fieldname & RightBracket, ReportRow(fieldname))

                    Else
                        ' An unknown field name replaces the whole text with a line of
                        ' underscores. That text has no left bracket, so the loop ends on the next
                        ' check instead of finding the same marker forever.
                        RawTextString = "____________________"
                    End If
                Else
                    Exit Do

                End If

            Loop

            Return RawTextString

        Catch ex As Exception
            LogError.Write(ex, "MergeStringUsingBrackets")
        End Try

        Return String.Empty
    End Function


End Class
