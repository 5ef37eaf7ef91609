Imports Act.Framework
Imports Gallanex.Common.DocEngine.ACTAPP
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.Groups
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.Strings
Imports Act.Shared.Collections
Imports System.Runtime.InteropServices
Imports Microsoft.Office
Imports System.Net.Mail

''' <summary>
''' Shared helpers that email Act contacts, lists, companies or groups through Act, Outlook or SMTP.
''' Each method returns True on success and False after logging or showing the error.
''' </summary>
Public Class Email

   ''' <summary>
   ''' Sends through the Act mail manager, limited to the given email address fields. Returns True
   ''' when the call completes without an exception, and False after logging otherwise.
   ''' </summary>
   Public Overloads Shared Function SendEmailViaACT(ByVal cContact As Contact, ByVal sMessageBody As String, _
   ByVal sEmailSubject As String, ByVal ACTHistType As Object, ByVal lReturnReceipt As Boolean, ByVal sAttachments As String, ByVal lIsPrivate As Boolean, _
   ByVal lPreview As Boolean, ByVal EmailAddressField As String()) As Boolean

      Try
         'If the contact is nothing raise an error
         If cContact Is Nothing Then
            LogError.Write(New Exception("EmailDocument: Contact can not be empty"), "EmailDocument: Contact can not be empty")
            Return False
         End If

         Dim collection As New Specialized.StringCollection
         ' In VB a Nothing string equals String.Empty here, so both mean no attachments. A
         ' non-empty value is passed as one entry and is not split on commas.
         If sAttachments = String.Empty Then
            collection = Nothing
         Else
            collection.Add(sAttachments)
         End If

         ' Preview creates a draft for the user instead of sending.
         If lPreview Then
            UIEmailManager.CreateEmailDraft(cContact, "FIELDNAME", sMessageBody, sEmailSubject, _
            CBool(ACTHistType), lReturnReceipt, collection)
         Else
            'Email the contact
            UIEmailManager.SendEmailToContact(cContact, sMessageBody, _
            sEmailSubject, CType(ACTHistType, Act.Framework.Preferences.Enums.EmailCreateHistoryType), _
            lReturnReceipt, lIsPrivate, collection, EmailAddressField)
         End If

         Return True

      Catch ex As Exception
         LogError.Write(ex, "MergeTemplate:EmailDocument")
      End Try

      Return False

   End Function

   ''' <summary>
   ''' Same as the overload above, but without choosing email address fields.
   ''' </summary>
   Public Overloads Shared Function SendEmailViaACT(ByVal cContact As Contact, ByVal sMessageBody As String, _
   ByVal sEmailSubject As String, ByVal ACTHistType As Object, ByVal lReturnReceipt As Boolean, ByVal sAttachments As String, ByVal lIsPrivate As Boolean, _
   ByVal lPreview As Boolean) As Boolean

      Try
         'If the contact is nothing raise an error
         If cContact Is Nothing Then
            LogError.Write(New Exception("EmailDocument: Contact can not be empty"), "EmailDocument: Contact can not be empty")
            Return False
         End If

         Dim collection As New Specialized.StringCollection
         ' In VB a Nothing string equals String.Empty here, so both mean no attachments. A
         ' non-empty value is passed as one entry and is not split on commas.
         If sAttachments = String.Empty Then
            collection = Nothing
         Else
            collection.Add(sAttachments)
         End If

         ' Preview creates a draft for the user instead of sending.
         If lPreview Then
            UIEmailManager.CreateEmailDraft(cContact, "FIELDNAME", sMessageBody, sEmailSubject, _
            CBool(ACTHistType), lReturnReceipt, collection)
         Else
            'Email the contact
            UIEmailManager.SendEmailToContact(cContact, sMessageBody, _
            sEmailSubject, CType(ACTHistType, Act.Framework.Preferences.Enums.EmailCreateHistoryType), _
            lReturnReceipt, lIsPrivate, collection)
         End If

         Return True

      Catch ex As Exception
         LogError.Write(ex, "MergeTemplate:EmailDocument")
      End Try

      Return False

   End Function


   ''' -----------------------------------------------------------------------------
   ''' <summary>
   ''' In some cases Act fails to Email properly this is an alternative, you must also
   ''' create a strict reference to outlook 11 or later in the project strict refer-
   ''' ences. Microsoft.Outlook 11.0 Object Library
   ''' </summary>
   ''' <param name="cContact">Act contact object</param>
   ''' -----------------------------------------------------------------------------
   Public Overloads Shared Function SendEmailviaOutLook(ByVal cContact As Contact, _
      ByVal sMessageBody As String, ByVal sEmailSubject As String, ByVal lCreateHistory As Boolean, _
      ByVal lReturnReceipt As Boolean, ByVal lIsPrivate As Boolean, ByVal sAttachments As String, ByVal lPreview As Boolean) As Boolean

      Try
         'If the contact is nothing raise an error
         If cContact Is Nothing Then
            LogError.Write(New Exception("EmailDocument: Contact can not be empty"), "EmailDocument: Contact can not be empty")
            Return False
         End If

         ' Only the business email field is used as the recipient.
         Dim sEmailAddress As String = CStr(cContact.Fields.Item("TBL_CONTACT.BUSINESS_EMAIL", True))
         Return SendEmailviaOutLook(sEmailAddress, sMessageBody, sEmailSubject, lCreateHistory, _
         lReturnReceipt, lIsPrivate, sAttachments, lPreview)

      Catch ex As Exception
         LogError.Write(ex, "SendEmailviaOutLook: Contact")
      End Try

      Return False

   End Function

   ''' -----------------------------------------------------------------------------
   ''' <summary>
   ''' In some cases Act fails to Email properly this is an alternative, you must also
   ''' create a strict reference to outlook 11 or later in the project strict refer-
   ''' ences. Microsoft.Outlook 11.0 Object Library
   ''' </summary>
   ''' <param name="cContact">Act contact object</param>
   ''' -----------------------------------------------------------------------------
   Public Overloads Shared Function SendEmailviaOutLook(ByVal cContact As Contact, ByVal ccContactList As ContactList, _
      ByVal sMessageBody As String, ByVal sEmailSubject As String, ByVal lCreateHistory As Boolean, _
      ByVal lReturnReceipt As Boolean, ByVal lIsPrivate As Boolean, ByVal sAttachments As String, ByVal lPreview As Boolean) As Boolean

      Try
         'If the contact is nothing raise an error
         If ccContactList Is Nothing Then
            LogError.Write(New Exception("EmailDocument: ContactList can not be empty"), "EmailDocument: Contact List can not be empty")
            Return False
         End If

         Dim sEmailCCAddress As String = String.Empty
         For Each cCont As Contact In ccContactList
            ' Leaves the primary contact off the CC line so it is not copied on its own message.
            ' Only the list is checked for Nothing, so a Nothing cContact throws here and the call
            ' is logged and returns False.
            If cContact.ID <> cCont.ID Then
               ' Contacts without a business email are skipped rather than adding an empty entry.
               If cCont.Fields.Item("TBL_CONTACT.BUSINESS_EMAIL", True) IsNot Nothing Then
                  ' Joins addresses with "; ", adding the separator only after the first one. With
                  ' b@x and c@y the result is "b@x; c@y", and with no qualifying contacts it stays
                  ' empty.
                  sEmailCCAddress = IIf(sEmailCCAddress = String.Empty, "", sEmailCCAddress & "; ") + cCont.Fields.Item("TBL_CONTACT.BUSINESS_EMAIL", True)
               End If
            End If
         Next

         ' Only the business email field is used as the To address; the other list members become
         ' CC.
         Dim sEmailAddress As String = CStr(cContact.Fields.Item("TBL_CONTACT.BUSINESS_EMAIL", True))

         ' The final True requests HTML body format for the Outlook message.
         Return SendEmailviaOutLook(sEmailAddress, sEmailCCAddress, sMessageBody, sEmailSubject, lCreateHistory, _
         lReturnReceipt, lIsPrivate, sAttachments, lPreview, True)

      Catch ex As Exception
         LogError.Write(ex, "SendEmailviaOutLook: Contact")
      End Try

      Return False

   End Function

   ''' -----------------------------------------------------------------------------
   ''' <summary>
   ''' In some cases Act fails to Email properly this is an alternative, you must also
   ''' create a strict reference to outlook 11 or later in the project strict refer-
   ''' ences. Microsoft.Outlook 11.0 Object Library
   ''' </summary>
   ''' <param name="cCompany">Act Company object</param>
   ''' -----------------------------------------------------------------------------
   Public Overloads Shared Function SendEmailviaOutLook(ByVal cCompany As Company, _
      ByVal sMessageBody As String, ByVal sEmailSubject As String, ByVal lCreateHistory As Boolean, _
      ByVal lReturnReceipt As Boolean, ByVal lIsPrivate As Boolean, ByVal sAttachments As String, ByVal lPreview As Boolean) As Boolean

      Try
         'If the contact is nothing raise an error
         If cCompany Is Nothing Then
            LogError.Write(New Exception("EmailDocument: Company can not be empty"), "EmailDocument: Company can not be empty")
            Return False
         End If

         Dim sEmailAddress As String = ""
         Return SendEmailviaOutLook(sEmailAddress, sMessageBody, sEmailSubject, lCreateHistory, _
         lReturnReceipt, lIsPrivate, sAttachments, lPreview)

      Catch ex As Exception
         LogError.Write(ex, "SendEmailviaOutLook: Company")
      End Try

      Return False

   End Function

   ''' -----------------------------------------------------------------------------
   ''' <summary>
   ''' In some cases Act fails to Email properly this is an alternative, you must also
   ''' create a strict reference to outlook 11 or later in the project strict refer-
   ''' ences. Microsoft.Outlook 11.0 Object Library
   ''' </summary>
   ''' <param name="cGroup">Act Group object</param>
   ''' -----------------------------------------------------------------------------
   Public Overloads Shared Function SendEmailviaOutLook(ByVal cGroup As Group, _
     ByVal sMessageBody As String, ByVal sEmailSubject As String, ByVal lCreateHistory As Boolean, _
     ByVal lReturnReceipt As Boolean, ByVal lIsPrivate As Boolean, ByVal sAttachments As String, ByVal lPreview As Boolean) As Boolean

      Try
         'If the contact is nothing raise an error
         If cGroup Is Nothing Then
            LogError.Write(New Exception("EmailDocument: Group can not be empty"), "EmailDocument: Group can not be empty")
            Return False
         End If

         Dim sEmailAddress As String = ""
         Return SendEmailviaOutLook(sEmailAddress, sMessageBody, sEmailSubject, lCreateHistory, _
         lReturnReceipt, lIsPrivate, sAttachments, lPreview)

      Catch ex As Exception
         LogError.Write(ex, "SendEmailviaOutLook: Group")
      End Try

      Return False

   End Function

   ''' -----------------------------------------------------------------------------
   ''' <summary>
   ''' In some cases Act fails to Email properly this is an alternative, you must also
   ''' create a strict reference to outlook 11 or later in the project strict refer-
   ''' ences. Microsoft.Outlook 11.0 Object Library
   ''' </summary>
   ''' <param name="sEmailAddress">Email address of recipient</param>
   ''' -----------------------------------------------------------------------------
   Public Overloads Shared Function SendEmailviaOutLook(ByVal sEmailAddress As String, ByVal sEmailBody As String, _
         ByVal sEmailSubject As String, ByVal lCreateHistory As Boolean, ByVal lReturnReceipt As Boolean, ByVal lIsPrivate As Boolean, _
         ByVal sAttachments As String, ByVal lPreview As Boolean) As Boolean

      ' Sends with no CC and always in HTML format.
      Return SendEmailviaOutLook(sEmailAddress, String.Empty, sEmailBody, sEmailSubject, lCreateHistory, _
      lReturnReceipt, lIsPrivate, sAttachments, lPreview, True)
   End Function

   ''' -----------------------------------------------------------------------------
   ''' <summary>
   ''' In some cases Act fails to Email properly this is an alternative, you must also
   ''' create a strict reference to outlook 11 or later in the project strict refer-
   ''' ences. Microsoft.Outlook 11.0 Object Library
   ''' </summary>
   ''' <param name="sEmailAddress">Email address of recipient</param>
   ''' -----------------------------------------------------------------------------
   Public Overloads Shared Function SendEmailviaOutLook(ByVal sEmailAddress As String, ByVal ccList As String, ByVal sEmailBody As String, _
         ByVal sEmailSubject As String, ByVal lCreateHistory As Boolean, ByVal lReturnReceipt As Boolean, ByVal lIsPrivate As Boolean, _
         ByVal sAttachments As String, ByVal lPreview As Boolean, ByVal HTMLFormat As Boolean) As Boolean

      Try

         ' Starts or attaches to Outlook through COM, so Outlook must be installed. Any COM
         ' failure lands in the catch below and returns False.
         Dim oExcel As New Microsoft.Office.Interop.Outlook.Application
         Dim oEmail As Microsoft.Office.Interop.Outlook.MailItem
         oEmail = oExcel.CreateItem(Microsoft.Office.Interop.Outlook.OlItemType.olMailItem)

         With oEmail
            .[To] = sEmailAddress
            .CC = ccList
            .Subject = sEmailSubject

            If HTMLFormat Then
               .BodyFormat = Microsoft.Office.Interop.Outlook.OlBodyFormat.olFormatHTML
               .HTMLBody = sEmailBody
            Else
               .BodyFormat = Microsoft.Office.Interop.Outlook.OlBodyFormat.olFormatPlain
               .Body = sEmailBody
            End If

            ' The attachment string is split on commas, with the double-quote character passed as
            ' the quote argument.
            For Each oAttachment As MySection In SplitDelimitedLine(sAttachments, ",", Chr(34))
               ' Paths that do not exist are skipped without an error, so the message still goes
               ' out without them.
               If System.IO.File.Exists(oAttachment.Section) Then
                  .Attachments.Add(oAttachment.Section)
               End If
            Next
            ' Preview opens the message in Outlook for the user to edit and send. Otherwise it is
            ' sent at once, and True only means Outlook accepted it.
            If lPreview Then
               .Display()
            Else
               .Send()
            End If

         End With

         Return True

      Catch ex As Exception
         LogError.Write(ex, "SendEmailviaOutLook: sEmailAddress")
      End Try

      Return False

   End Function

   ''' <summary>
   ''' Sends one HTML message to the contact's business email through the named SMTP server. SMTP
   ''' and address-format failures are shown to the user, while other errors are logged.
   ''' </summary>
   Public Overloads Shared Function SendEmailviaSMTP(ByVal cContact As Contact, _
     ByVal sMessageBody As String, ByVal sEmailSubject As String, ByVal sFromAddress As String, ByVal sSMTPClient As String, _
     ByVal sSMTPUserName As String, ByVal sSMTPPassword As String) As Boolean

     Try

         Dim oEmail As New System.Net.Mail.MailMessage
         oEmail.Subject = sEmailSubject
         ' cContact is not checked, so Nothing throws here and is logged by the general catch.
         Dim sEmailAddress As String = CStr(cContact.Fields.Item("TBL_CONTACT.BUSINESS_EMAIL", True))
         ' A contact without a business email returns False with no message or log entry.
         If sEmailAddress Is Nothing Then Return False
         oEmail.To.Add(sEmailAddress)
         oEmail.From = New System.Net.Mail.MailAddress(sFromAddress)

         oEmail.Body = sMessageBody
         ' The body is always sent as HTML, whatever its content.
         oEmail.IsBodyHtml = True

         Dim mySmtpClient As New System.Net.Mail.SmtpClient(sSMTPClient)

         ' Credentials are always set from the given name and password, even when they are empty.
         mySmtpClient.Credentials = New System.Net.NetworkCredential(sSMTPUserName, sSMTPPassword)

         mySmtpClient.Send(oEmail)

         Return True

      Catch smtpEx As System.Net.Mail.SmtpException
         ' SMTP failures are shown in a message box instead of the log, so this path needs an
         ' interactive user.
         Windows.Forms.MessageBox.Show(smtpEx.StatusCode.ToString & ": " & smtpEx.Message & vbCrLf & vbCrLf & smtpEx.ToString, "Send Email Failed")

      Catch fe As System.FormatException
         ' Raised when the sender or recipient address cannot be parsed.
         Windows.Forms.MessageBox.Show("FormatException: Check the email addresses..." & vbCrLf & _
                                       "  They should all be of the form ""<Name>@<Address>""" & vbCrLf & _
                                       "  Use "","" to separate multiple addresses", "Email addresses not formatted correctly.")

      Catch ex As Exception
         LogError.Write(ex, "SendEmailviaSMTP")
      End Try

      Return False

   End Function


End Class
