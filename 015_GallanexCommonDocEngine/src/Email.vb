' Sends messages by e-mail through three routes: the ACT host's e-mail manager, an automated
' Outlook instance, or a direct SMTP connection. It also reads an Outlook distribution list into a
' list of addresses. Most Outlook overloads turn a contact, company, group or address list into
' address strings, then forward step by step, adding defaults, until the twelve-argument overload
' builds one MailItem and either sends it or shows it. A separate Outlook overload builds its own
' message and also records ACT history entries. Each function catches its own errors, and the
' Boolean ones report failure with False.
#Region "Imports"

Imports System.Runtime.CompilerServices
Imports System.Net
Imports System.Net.Mail
Imports System.Windows.Forms

Imports Act.Framework
Imports Act.UI

Imports Microsoft.Office.Interop

Imports Gallanex.Common.Utilities
Imports System.IO

#End Region

''' <summary>
''' Every member is Shared and the class keeps no fields, so each call stands alone and creates its
''' own Outlook, ACT or SMTP objects.
''' </summary>
Public Class Email

#Region "Methods"

    ''' <summary>
    ''' Starts Outlook through COM and logs on to its MAPI namespace with no dialog and a new
    ''' session. It then walks the members of the entry named AddressGroupName in the Contacts
    ''' address list and collects each member's Address. If anything throws, such as the name not
    ''' matching an entry, the error is logged and the function ends without a Return, so the caller
    ''' gets Nothing rather than an empty list.
    ''' </summary>
    Public Shared Function getDisributionList(ByVal AddressGroupName As String) As ArrayList
        Try
            Dim oOutApp As Outlook.Application = New Outlook.ApplicationClass
            Dim oNameSpace As Outlook.NameSpace = oOutApp.GetNamespace("MAPI")
            oNameSpace.Logon(, , False, True)

            Dim arrAddress As New ArrayList

            ' Outlook collections start at 1, so the loop runs from 1 to Count inclusive; for a
            ' group of three members it reads indexes 1, 2 and 3. The address list and entry are
            ' looked up again on every pass.
            For ii As Integer = 1 To oNameSpace.AddressLists("Contacts").AddressEntries(AddressGroupName).Members.Count
                arrAddress.Add(oNameSpace.AddressLists("Contacts").AddressEntries(AddressGroupName).Members(ii).Address)
            Next

            Return arrAddress
        Catch ex As Exception
            LogError.Write(ex, "getDisributionList")
        End Try

    End Function

    '---
    ' Method to send a document via ACT
    '---
    Public Shared Function SendEmailViaACT(ByVal HostApplication As ActApplication, _
        ByVal cContact As Act.Framework.Contacts.Contact, _
        ByVal sMessageBody As String, _
        ByVal sEmailSubject As String, _
        ByVal ACTHistType As Object, _
        ByVal lReturnReceipt As Boolean, _
        ByVal sAttachments As String, _
        ByVal lIsPrivate As Boolean, _
        ByVal lPreview As Boolean, _
        ByVal EmailAddressField() As String) As Boolean

        Try
            ' A Nothing contact is logged and refused with False before any ACT call is made.
            If cContact Is Nothing Then
                LogError.Write(New Exception("EmailDocument: Contact can not be empty"), "EmailDocument: Contact can not be empty")
                Return False
            End If

            Dim sAttachList As New System.Collections.Specialized.StringCollection

            ' The attachment string is added as one entry without splitting it, so several paths
            ' joined by commas reach ACT as a single item. An empty string passes Nothing, so ACT
            ' gets no attachment collection at all.
            If sAttachments = String.Empty Then
                sAttachList = Nothing
            Else
                sAttachList.Add(sAttachments)
            End If

            ' Preview opens a draft through the host's UI e-mail manager instead of sending. That
            ' call takes no private flag and no address-field list, so lIsPrivate and
            ' EmailAddressField only reach ACT on the send path.
            If lPreview Then
                HostApplication.UIEmailManager.CreateEmailDraft(cContact, "FIELDNAME", sMessageBody, sEmailSubject, ACTHistType, lReturnReceipt, sAttachList)
            Else
                HostApplication.UIEmailManager.SendEmailToContact(cContact, sMessageBody, sEmailSubject, ACTHistType, lReturnReceipt, lIsPrivate, sAttachList, EmailAddressField)
            End If
            ' True only means the ACT call returned without throwing; any exception is logged
            ' under a MergeTemplate tag and False is returned below.
            Return True
        Catch ex As Exception
            LogError.Write(ex, "MergeTemplate:EmailDocument")
        End Try
        Return False
    End Function

    '---
    ' Method to send a document via ACT
    '---
    Public Shared Function SendEmailViaACT(ByVal HostApplication As ActApplication, _
        ByVal cContact As Act.Framework.Contacts.Contact, _
        ByVal sMessageBody As String, _
        ByVal sEmailSubject As String, _
        ByVal ACTHistType As Object, _
        ByVal lReturnReceipt As Boolean, _
        ByVal sAttachments As String, _
        ByVal lIsPrivate As Boolean, _
        ByVal lPreview As Boolean) As Boolean

        ' Works the same way as the previous overload. The one difference is that
        ' SendEmailToContact is called without an address-field list.
        Try
            If cContact Is Nothing Then
                LogError.Write(New Exception("EmailDocument: Contact can not be empty"), "EmailDocument: Contact can not be empty")
                Return False
            End If

            Dim sAttachList As New System.Collections.Specialized.StringCollection

            If sAttachments = String.Empty Then
                sAttachList = Nothing
            Else
                sAttachList.Add(sAttachments)
            End If

            If lPreview Then
                ' Preview still creates a draft with the same arguments as the overload above, so
                ' lIsPrivate is ignored there.
                HostApplication.UIEmailManager.CreateEmailDraft(cContact, "FIELDNAME", sMessageBody, sEmailSubject, ACTHistType, lReturnReceipt, sAttachList)
            Else
                HostApplication.UIEmailManager.SendEmailToContact(cContact, sMessageBody, sEmailSubject, ACTHistType, lReturnReceipt, lIsPrivate, sAttachList)
            End If
            Return True
        Catch ex As Exception
            LogError.Write(ex, "MergeTemplate:EmailDocument")
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Reads the contact's business e-mail field and forwards it to the eight-argument address
    ''' overload. That path adds an empty CC line and always turns HTML format on, whatever the body
    ''' contains.
    ''' </summary>
    Public Shared Function SendEmailviaOutLook(ByVal cContact As Act.Framework.Contacts.Contact, _
        ByVal sMessageBody As String, ByVal sEmailSubject As String, _
        ByVal lCreateHistory As Boolean, ByVal lReturnReceipt As Boolean, ByVal lIsPrivate As Boolean, ByVal sAttachments As String, ByVal lPreview As Boolean) As Boolean

        Dim sEmail As String
        Try
            If cContact Is Nothing Then
                LogError.Write(New Exception("EmailDocument: Contact can not be empty"), "EmailDocument: Contact can not be empty")
                Return False
            End If
            ' CStr turns the field value into the To string; an empty or Nothing field still
            ' reaches Outlook as the To line.
            sEmail = CStr(cContact.Fields("TBL_CONTACT.BUSINESS_EMAIL", True))
            Return SendEmailviaOutLook(sEmail, sMessageBody, sEmailSubject, lCreateHistory, lReturnReceipt, lIsPrivate, sAttachments, lPreview)
        Catch ex As Exception
            LogError.Write(ex, "SendEmailviaOutLook: Contact")
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Takes the same route as the contact overload above, but forwards Images so pictures can be
    ''' embedded in the HTML body. The CC argument is passed as Nothing, and HTML format is forced
    ''' to True.
    ''' </summary>
    Public Shared Function SendEmailviaOutLook(ByVal cContact As Act.Framework.Contacts.Contact, _
        ByVal sMessageBody As String, _
        ByVal sEmailSubject As String, _
        ByVal lCreateHistory As Boolean, ByVal lReturnReceipt As Boolean, _
        ByVal lIsPrivate As Boolean, _
        ByVal sAttachments As String, _
        ByVal lPreview As Boolean, _
        ByVal images() As String) As Boolean

        Dim sEmail As String
        Try
            If cContact Is Nothing Then
                LogError.Write(New Exception("EmailDocument: Contact can not be empty"), "EmailDocument: Contact can not be empty")
                Return False
            End If
            sEmail = CType(cContact.Fields("TBL_CONTACT.BUSINESS_EMAIL", True), String)
            Return SendEmailviaOutLook(sEmail, Nothing, sMessageBody, sEmailSubject, lCreateHistory, lReturnReceipt, lIsPrivate, sAttachments, lPreview, True, images)
        Catch ex As Exception
            LogError.Write(ex, "SendEmailviaOutLook: Contact")
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Sends to cContact and copies the other contacts in ccContactList. Contacts are matched by
    ''' ID, so the primary contact is left off the CC line even when it appears in the list.
    ''' Contacts whose business e-mail field is Nothing are skipped.
    ''' </summary>
    Public Shared Function SendEmailviaOutLook(ByVal cContact As Act.Framework.Contacts.Contact, _
        ByVal ccContactList As Act.Framework.Contacts.ContactList, _
        ByVal sMessageBody As String, _
        ByVal sEmailSubject As String, ByVal lCreateHistory As Boolean, _
        ByVal lReturnReceipt As Boolean, ByVal lIsPrivate As Boolean, ByVal sAttachments As String, ByVal lPreview As Boolean) As Boolean

        Dim sEmail As String
        Dim sEmailCC As String
        Try
            ' A Nothing list is logged and refused before any address is read.
            If ccContactList Is Nothing Then
                LogError.Write(New Exception("EmailDocument: ContactList can not be empty"), "EmailDocument: Contact List can not be empty")
                Return False
            End If
            sEmailCC = String.Empty
            For Each ccCont As Act.Framework.Contacts.Contact In ccContactList
                If cContact.ID <> ccCont.ID Then
                    If Not ccCont.Fields("TBL_CONTACT.BUSINESS_EMAIL", True) Is Nothing Then
                        ' The separator is only added once the string is non-empty. Example: the
                        ' list has IDs 1, 2 and 3, the primary contact is ID 1, and contacts 2 and
                        ' 3 have b@x and c@x; the result is "b@x; c@x". This path joins with "; "
                        ' while the list overloads join with " ; ".
                        sEmailCC = IIf(sEmailCC = String.Empty, "", sEmailCC + "; ") + ccCont.Fields("TBL_CONTACT.BUSINESS_EMAIL", True)
                    End If
                End If
            Next

            sEmail = cContact.Fields("TBL_CONTACT.BUSINESS_EMAIL", True)
            ' HTMLFormat is forced to True here, and Images is left as Nothing by the next
            ' overload down.
            Return SendEmailviaOutLook(sEmail, sEmailCC, sMessageBody, sEmailSubject, lCreateHistory, lReturnReceipt, lIsPrivate, sAttachments, lPreview, True)
        Catch ex As Exception
            LogError.Write(ex, "SendEmailviaOutLook: Contact")
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Builds the CC line exactly as the overload above, then forwards Images so inline pictures
    ''' can be embedded in the HTML body.
    ''' </summary>
    Public Shared Function SendEmailviaOutLook(ByVal cContact As Act.Framework.Contacts.Contact, _
        ByVal ccContactList As Act.Framework.Contacts.ContactList, _
        ByVal sMessageBody As String, _
        ByVal sEmailSubject As String, ByVal lCreateHistory As Boolean, _
        ByVal lReturnReceipt As Boolean, ByVal lIsPrivate As Boolean, _
        ByVal sAttachments As String, ByVal lPreview As Boolean, _
        ByVal images() As String) As Boolean

        Dim sEmail As String
        Dim sEmailCC As String
        Try
            If ccContactList Is Nothing Then
                LogError.Write(New Exception("EmailDocument: ContactList can not be empty"), "EmailDocument: Contact List can not be empty")
                Return False
            End If
            sEmailCC = String.Empty
            For Each ccCont As Act.Framework.Contacts.Contact In ccContactList
                If cContact.ID <> ccCont.ID Then
                    If Not ccCont.Fields("TBL_CONTACT.BUSINESS_EMAIL", True) Is Nothing Then
                        sEmailCC = IIf(sEmailCC = String.Empty, "", sEmailCC + "; ") + ccCont.Fields("TBL_CONTACT.BUSINESS_EMAIL", True)
                    End If
                End If
            Next

            sEmail = cContact.Fields("TBL_CONTACT.BUSINESS_EMAIL", True)
            Return SendEmailviaOutLook(sEmail, sEmailCC, sMessageBody, sEmailSubject, lCreateHistory, lReturnReceipt, lIsPrivate, sAttachments, lPreview, True, images)
        Catch ex As Exception
            LogError.Write(ex, "SendEmailviaOutLook: Contact")
        End Try
        Return False
    End Function

    ''' <summary>
    ''' A Nothing company is refused. Otherwise no address is taken from the company, so the message
    ''' is built with an empty To line through the plain-address overload.
    ''' </summary>
    Public Shared Function SendEmailviaOutLook(ByVal cCompany As Act.Framework.Companies.Company, ByVal sMessageBody As String, _
        ByVal sEmailSubject As String, ByVal lCreateHistory As Boolean, _
        ByVal lReturnReceipt As Boolean, ByVal lIsPrivate As Boolean, _
        ByVal sAttachments As String, ByVal lPreview As Boolean) As Boolean

        Dim sEmail As String
        Try
            If cCompany Is Nothing Then
                LogError.Write(New Exception("EmailDocument: Company can not be empty"), "EmailDocument: Company can not be empty")
                Return False
            End If
            sEmail = ""
            Return SendEmailviaOutLook(sEmail, sMessageBody, sEmailSubject, lCreateHistory, lReturnReceipt, lIsPrivate, sAttachments, lPreview)
        Catch ex As Exception
            LogError.Write(ex, "SendEmailviaOutLook: Company")
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Same handling as the company overload: a Nothing group is refused, and otherwise the message
    ''' goes out with an empty To line.
    ''' </summary>
    Public Shared Function SendEmailviaOutLook(ByVal cGroup As Act.Framework.Groups.Group, ByVal sMessageBody As String, _
        ByVal sEmailSubject As String, ByVal lCreateHistory As Boolean, _
        ByVal lReturnReceipt As Boolean, ByVal lIsPrivate As Boolean, _
        ByVal sAttachments As String, ByVal lPreview As Boolean) As Boolean

        Dim sEmail As String
        Try
            If cGroup Is Nothing Then
                LogError.Write(New Exception("EmailDocument: Group can not be empty"), "EmailDocument: Group can not be empty")
                Return False
            End If
            sEmail = ""
            Return SendEmailviaOutLook(sEmail, sMessageBody, sEmailSubject, lCreateHistory, lReturnReceipt, lIsPrivate, sAttachments, lPreview)
        Catch ex As Exception
            LogError.Write(ex, "SendEmailviaOutLook: Group")
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Entry point for one address string. It adds an empty CC line and turns HTML formatting on
    ''' before forwarding.
    ''' </summary>
    Public Shared Function SendEmailviaOutLook(ByVal sEmailAddress As String, ByVal sEmailBody As String, _
        ByVal sEmailSubject As String, ByVal lCreateHistory As Boolean, _
        ByVal lReturnReceipt As Boolean, ByVal lIsPrivate As Boolean, _
        ByVal sAttachments As String, ByVal lPreview As Boolean) As Boolean

        Return SendEmailviaOutLook(sEmailAddress, String.Empty, sEmailBody, sEmailSubject, lCreateHistory, lReturnReceipt, lIsPrivate, sAttachments, lPreview, True)
    End Function

    ''' <summary>
    ''' Adds Images as Nothing, so no inline pictures are embedded on this path.
    ''' </summary>
    Public Shared Function SendEmailviaOutLook(ByVal sEmailAddress As String, ByVal ccList As String, ByVal sEmailBody As String, _
            ByVal sEmailSubject As String, ByVal lCreateHistory As Boolean, _
            ByVal lReturnReceipt As Boolean, ByVal lIsPrivate As Boolean, _
            ByVal sAttachments As String, ByVal lPreview As Boolean, ByVal HTMLFormat As Boolean) As Boolean

        Try
            ' The inner overload catches its own errors and returns a Boolean, which is returned.
            Return SendEmailviaOutLook(sEmailAddress, ccList, sEmailBody, sEmailSubject, lCreateHistory, lReturnReceipt, lIsPrivate, sAttachments, lPreview, HTMLFormat, Nothing)
        Catch ex As Exception
            LogError.Write(ex, "SendEmailviaOutLook: sEmailAddress")
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Joins the CC and BCC lists into one string each, then sends either one message per To
    ''' address or a single message to all of them. Items are joined with " ; ", so CC items a@x and
    ''' b@x become "a@x ; b@x". A list that is Nothing gives an empty string. A Nothing toList
    ''' throws inside its loop; the exception is logged here and False is returned.
    ''' </summary>
    Public Shared Function SendEmailviaOutLook(ByVal toList As ArrayList, _
              ByVal ccList As ArrayList, _
              ByVal bccList As ArrayList, _
              ByVal sEmailBody As String, _
            ByVal sEmailSubject As String, _
            ByVal lCreateHistory As Boolean, _
            ByVal lReturnReceipt As Boolean, _
            ByVal lIsPrivate As Boolean, _
            ByVal sAttachments As String, _
            ByVal lPreview As Boolean, _
            ByVal HTMLFormat As Boolean, _
            ByVal Images() As String, _
            ByVal SeperateEmails As Boolean) As Boolean

        Try
            Dim ccCollection As String = String.Empty
            If Not ccList Is Nothing Then
                For Each cc As String In ccList
                    ccCollection &= IIf(Not ccCollection = String.Empty, " ; " & cc, "" & cc)
                Next
            End If

            Dim bccCollection As String = String.Empty
            If Not bccList Is Nothing Then
                For Each bcc As String In bccList
                    bccCollection &= IIf(Not bccCollection = String.Empty, " ; " & bcc, "" & bcc)
                Next
            End If

            ' In this mode every To address gets its own message carrying the same CC and BCC
            ' lists. True is returned only if every individual send succeeds.
            If SeperateEmails Then
                '---WE DO NOT WANT TO SEND ONE EMAIL, BUT MULTIPLE ONES
                Dim lAllSent As Boolean = True
                ' A failed send only clears lAllSent, so the remaining addresses are still tried.
                For Each TO1 As String In toList
                    If Not SendEmailviaOutLook(TO1.ToString, ccCollection, bccCollection, sEmailBody, sEmailSubject, lCreateHistory, lReturnReceipt, lIsPrivate, sAttachments, lPreview, HTMLFormat, Images) Then
                        lAllSent = False
                    End If
                Next
                Return lAllSent

            Else

                ' Joined the same way as CC, so To entries x@y and z@y become the single To line
                ' "x@y ; z@y" on one message.
                Dim To1Collection As String = String.Empty
                For Each TO1 As String In toList
                    To1Collection &= IIf(Not To1Collection = String.Empty, " ; " & TO1, "" & TO1)
                Next

                Return SendEmailviaOutLook(To1Collection, ccCollection, bccCollection, sEmailBody, sEmailSubject, lCreateHistory, lReturnReceipt, lIsPrivate, sAttachments, lPreview, HTMLFormat, Images)
            End If

            Return True
        Catch ex As Exception
            LogError.Write(ex, "SendEmailviaOutLook: SeperateEmails")
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Sits between the CC-only overloads and the core one. Along these paths, the core overload is
    ''' the only place a MailItem is built.
    ''' </summary>
    Public Shared Function SendEmailviaOutLook(ByVal sEmailAddress As String, ByVal ccList As String, ByVal sEmailBody As String, _
                ByVal sEmailSubject As String, ByVal lCreateHistory As Boolean, _
                ByVal lReturnReceipt As Boolean, ByVal lIsPrivate As Boolean, _
                ByVal sAttachments As String, ByVal lPreview As Boolean, _
                ByVal HTMLFormat As Boolean, ByVal Images() As String) As Boolean

        Try
            ' The result of the inner call is returned. Passing Nothing for BCC
            ' means no blind copies.
            Return SendEmailviaOutLook(sEmailAddress, ccList, Nothing, sEmailBody, sEmailSubject, lCreateHistory, lReturnReceipt, lIsPrivate, sAttachments, lPreview, HTMLFormat, Images)
        Catch ex As Exception
            LogError.Write(ex, "SendEmailviaOutLook: BccNothng")
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Builds one Outlook MailItem from address strings that are already joined. In order, it sets
    ''' the recipients and subject, picks the format, embeds images, sets the body, attaches files,
    ''' and finally shows or sends the message. A new Outlook application object is created on each
    ''' call. True means the whole sequence ran without an exception; any exception is logged and
    ''' False is returned.
    ''' </summary>
    Public Shared Function SendEmailviaOutLook(ByVal sEmailAddress As String, ByVal ccList As String, ByVal bccList As String, ByVal sEmailBody As String, _
            ByVal sEmailSubject As String, ByVal lCreateHistory As Boolean, _
            ByVal lReturnReceipt As Boolean, ByVal lIsPrivate As Boolean, _
            ByVal sAttachments As String, ByVal lPreview As Boolean, _
            ByVal HTMLFormat As Boolean, ByVal Images() As String) As Boolean

        Try
            Dim oOutApp As Outlook.Application = New Outlook.ApplicationClass
            Dim oMsg As Outlook.MailItem = oOutApp.CreateItem(Outlook.OlItemType.olMailItem)

            oMsg.To = sEmailAddress

            ' Code here to add CC and BCC to messages
            If Not (ccList Is Nothing AndAlso ccList Is String.Empty) Then
                oMsg.CC = ccList
            End If
            If Not (bccList Is Nothing AndAlso bccList Is String.Empty) Then
                oMsg.BCC = bccList
            End If


            oMsg.Subject = sEmailSubject

            ' Change here to allow for HTML formatting of e-mail.
            If HTMLFormat Then
                oMsg.BodyFormat = Outlook.OlBodyFormat.olFormatHTML
                If Not Images Is Nothing Then
                    'Each image is attached and its src in the html source
                    ' is pointed to the attachment by a cid prefixed tag
                    For Each image As String In Images
                        ' VB compares a Nothing string as equal to an empty string, so both
                        ' Nothing and empty entries in Images are skipped.
                        If image <> Nothing Then
                            Dim att As Outlook.Attachment = oMsg.Attachments.Add(image)
                            ' Example: for C:\Temp\My Pics\logo.png the parent folder name becomes
                            ' My%20Pics. Every src="My%20Pics/logo.png" in the body, matched
                            ' without regard to case, becomes src="cid:logo.png". Only references
                            ' written as immediate parent folder, slash, file name are rewritten;
                            ' full paths stay as they are, but the file is attached either way.
                            sEmailBody = Replace(sEmailBody, "src=""" & Directory.GetParent(image).Name.Replace(" ", "%20") & "/" & Path.GetFileName(image) & """", "src=""cid:" & Path.GetFileName(image) & """", 1, -1, CompareMethod.Text)
                        End If

                    Next
                End If
            Else
                oMsg.BodyFormat = Outlook.OlBodyFormat.olFormatPlain
            End If

            ' The body is set after the cid rewrite so the HTML carries the rewritten references.
            ' In plain mode the rewrite is skipped and images are not attached at all.
            If HTMLFormat Then
                oMsg.HTMLBody = sEmailBody
            Else
                oMsg.Body = sEmailBody
            End If

            ' Attachment paths are split by the SplitDelimitedLine extension, with a comma as
            ' separator and a double quote as the quote character. Each resulting section is
            ' attached only if that file exists on disk; missing paths are passed over without any
            ' error.
            For Each itmAttachment As MySection In CStr(sAttachments).SplitDelimitedLine(",", Chr(34))
                If File.Exists(itmAttachment.Section) Then
                    oMsg.Attachments.Add(itmAttachment.Section)
                End If
            Next

            ' Preview opens the message in Outlook for the user to edit and send. Otherwise it is
            ' sent at once, and True follows either way once the call returns.
            If lPreview Then
                oMsg.Display()
            Else
                oMsg.Send()
            End If
            Return True
        Catch ex As Exception
            LogError.Write(ex, "SendEmailviaOutLook: Final")
        End Try
        Return False
    End Function

    '---
    ' Method used to do a completely outlook based email including history functionality
    '---
    Public Shared Function SendEmailviaOutLook(ByVal HostFramework As Act.Framework.ActFramework, _
                                               ByVal cContact As Act.Framework.Contacts.Contact, _
                                               ByVal toList As ArrayList, _
                                               ByVal ccList As ArrayList, _
                                               ByVal bccList As ArrayList, _
                                               ByVal sEmailBody As String, _
                                               ByVal sEmailSubject As String, _
                                               ByVal lCreateHistoryTo As Boolean, _
                                               ByVal lCreateHistoryCC As Boolean, _
                                               ByVal lCreateHistoryBCC As Boolean, _
                                               ByVal lCreateHistoryCcContactList As Act.Framework.Contacts.ContactList, _
                                               ByVal lCreateHistoryBccContactList As Act.Framework.Contacts.ContactList, _
                                               ByVal lReturnReceipt As Boolean, _
                                               ByVal lIsPrivate As Boolean, _
                                               ByVal sAttachments As String, _
                                               ByVal lPreview As Boolean, _
                                               ByVal HTMLFormat As Boolean, _
                                               ByVal Images() As String) As Boolean

        ' Builds the message like the core overload, but from raw lists. Before showing or sending
        ' it, it records ACT history: one entry on cContact for the To recipients, and one each on
        ' the given CC and BCC contact lists.
        Try

            Dim sEmailCC As String
            Dim sEmailBCC As String
            Dim sTOs As String

            Dim sEmailTo As String
            sTOs = String.Empty
            ' All three lists are joined with " ; ", and a Nothing list gives an empty line. For
            ' To entries a@x and b@x, sTOs becomes "a@x ; b@x".
            If Not toList Is Nothing Then
                For Each sEmailTo In toList
                    sTOs &= IIf(Not sTOs = String.Empty, " ; " & sEmailTo, "" & sEmailTo)
                Next
            End If

            sEmailCC = String.Empty
            If Not ccList Is Nothing Then
                For Each sEmailCopy As String In ccList
                    sEmailCC &= IIf(Not sEmailCC = String.Empty, " ; " & sEmailCopy, "" & sEmailCopy)
                Next
            End If

            sEmailBCC = String.Empty
            If Not bccList Is Nothing Then
                For Each sEmailBlindCopy As String In bccList
                    sEmailBCC &= IIf(Not sEmailBCC = String.Empty, " ; " & sEmailBlindCopy, "" & sEmailBlindCopy)
                Next
            End If

            Dim oOutApp As Outlook.Application = New Outlook.ApplicationClass
            Dim oMsg As Outlook.MailItem = oOutApp.CreateItem(Outlook.OlItemType.olMailItem)

            oMsg.To = sTOs

            ' Code here to add CC and BCC to messages
            If Not (ccList Is Nothing AndAlso ccList Is String.Empty) Then
                oMsg.CC = sEmailCC
            End If
            If Not (bccList Is Nothing AndAlso bccList Is String.Empty) Then
                oMsg.BCC = sEmailBCC
            End If


            oMsg.Subject = sEmailSubject

            ' Change here to allow for HTML formatting of e-mail.
            If HTMLFormat Then
                oMsg.BodyFormat = Outlook.OlBodyFormat.olFormatHTML
                If Not Images Is Nothing Then
                    'Each image is attached and its src in the html source
                    ' is pointed to the attachment by a cid prefixed tag
                    For Each image As String In Images
                        ' Images are handled as in the core overload: Nothing or empty entries are
                        ' skipped, and each matching folder/file src is rewritten to cid: plus the
                        ' file name.
                        If image <> Nothing Then
                            Dim att As Outlook.Attachment = oMsg.Attachments.Add(image)
                            sEmailBody = Replace(sEmailBody, "src=""" & Directory.GetParent(image).Name.Replace(" ", "%20") & "/" & Path.GetFileName(image) & """", "src=""cid:" & Path.GetFileName(image) & """", 1, -1, CompareMethod.Text)
                        End If

                    Next
                End If
            Else
                oMsg.BodyFormat = Outlook.OlBodyFormat.olFormatPlain
            End If

            If HTMLFormat Then
                oMsg.HTMLBody = sEmailBody
            Else
                oMsg.Body = sEmailBody
            End If

            ' Attachments are handled as in the core overload; paths that do not exist are
            ' skipped.
            For Each itmAttachment As MySection In CStr(sAttachments).SplitDelimitedLine(",", Chr(34))
                If File.Exists(itmAttachment.Section) Then
                    oMsg.Attachments.Add(itmAttachment.Section)
                End If
            Next

            ' History is written before Display or Send, so the entries exist even when the
            ' message is only previewed or later fails to send. This inner Try keeps a history
            ' failure from stopping the message: the error is logged, then the message is still
            ' displayed or sent.
            Try
                If lCreateHistoryTo Then
                    Dim sBody As String
                    Dim sDescription As String

                    sDescription = String.Empty
                    sDescription = "Email sent: '" + sEmailSubject

                    sBody = String.Empty
                    ' The entry's text is read from oMsg.Body after the body was set above. In
                    ' HTML mode the record therefore takes the item's Body property rather than
                    ' sEmailBody.
                    sBody = oMsg.Body

                    Dim acHist1 As Act.Framework.Histories.History

                    ' The entry uses the "E-mail Sent" history type, looked up by name. It passes
                    ' Guid.Empty as the second argument, False as the fourth, and the current time
                    ' for both start and end.
                    acHist1 = HostFramework.Histories.CreateHistory( _
                        cContact, _
                        Guid.Empty, _
                        HostFramework.Histories.GetHistoryType("E-mail Sent"), _
                        False, _
                        DateTime.Now, _
                        DateTime.Now, _
                        sDescription, _
                        sBody)

                    acHist1.Update()
                End If

                ' The CC entry needs both the flag and a non-Nothing ccList. It is written against
                ' lCreateHistoryCcContactList, not against the addresses in ccList; the caller
                ' supplies the two separately.
                If lCreateHistoryCC And Not ccList Is Nothing Then
                    Dim sBody As String
                    Dim sDescription As String

                    sDescription = String.Empty
                    sDescription = "Email sent: '" + sEmailSubject

                    sBody = String.Empty
                    sBody = oMsg.Body

                    Dim acHist2 As Act.Framework.Histories.History

                    acHist2 = HostFramework.Histories.CreateHistory( _
                        lCreateHistoryCcContactList, _
                        Guid.Empty, _
                        HostFramework.Histories.GetHistoryType("E-mail Sent"), _
                        False, _
                        DateTime.Now, _
                        DateTime.Now, _
                        sDescription, _
                        sBody, _
                        Nothing)

                    acHist2.Update()
                End If

                ' Same rule for BCC: the flag and a non-Nothing bccList are required, and the
                ' entry goes to lCreateHistoryBccContactList.
                If lCreateHistoryBCC And Not bccList Is Nothing Then
                    Dim sBody As String
                    Dim sDescription As String

                    sDescription = String.Empty
                    sDescription = "Email sent: '" + sEmailSubject

                    sBody = String.Empty
                    sBody = oMsg.Body

                    Dim acHist3 As Act.Framework.Histories.History

                    acHist3 = HostFramework.Histories.CreateHistory( _
                        lCreateHistoryBccContactList, _
                        Guid.Empty, _
                        HostFramework.Histories.GetHistoryType("E-mail Sent"), _
                        False, _
                        DateTime.Now, _
                        DateTime.Now, _
                        sDescription, _
                        sBody, _
                        Nothing)

                    acHist3.Update()
                End If
            Catch ex As Exception
                LogError.Write(ex, "SendEmailviaOutLook: Final:CreateHistory")
            End Try

            If lPreview Then
                oMsg.Display()
            Else
                oMsg.Send()
            End If

            ' True is returned here even if history creation failed, because that failure was
            ' already handled by the inner Try.
            Return True
        Catch ex As Exception
            LogError.Write(ex, "SendEmailviaOutLook: Final")
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Sends an HTML message to the contact's business e-mail address straight through an SMTP
    ''' server, logging in with the given user name and password. Unlike the Outlook paths, SMTP and
    ''' address-format errors are shown to the user in a message box rather than logged.
    ''' </summary>
    Public Shared Function SendEmailviaSMTP(ByVal cContact As Act.Framework.Contacts.Contact, _
                                            ByVal sMessageBody As String, _
                                            ByVal sEmailSubject As String, _
                                            ByVal sFromAddress As String, _
                                            ByVal sSMTPClient As String, _
                                            ByVal sSMTPUserName As String, _
                                            ByVal sSMTPPassword As String) As Boolean

        Try
            Using email As New MailMessage()

            email.Subject = sEmailSubject
            Dim sEmail As String
            sEmail = CStr(cContact.Fields("TBL_CONTACT.BUSINESS_EMAIL", True))

            ' A Nothing business e-mail returns False without sending; leaving through Return
            ' still disposes the message through its Using block.
            If sEmail Is Nothing Then
                Return False
            Else
                email.To.Add(sEmail)
            End If


            ' An address that MailAddress or To.Add cannot parse raises FormatException. It is
            ' handled below with a hint about address format.
            email.From = New MailAddress(sFromAddress)

            email.Body = sMessageBody
            ' HTML is always on for this path, so a plain-text body is still sent as HTML.
            email.IsBodyHtml = True

            ' sSMTPClient is the server host name given to SmtpClient, and no port is set here.
            ' Both the client and the message are disposed when the Using blocks end.
            Using smtp As New SmtpClient(sSMTPClient)

            'Pass the specific username & password to the server
            Dim orimp As New NetworkCredential(sSMTPUserName, sSMTPPassword)
            smtp.Credentials = orimp

            smtp.Send(email)
            Return True
            End Using
            End Using
        Catch ex As SmtpException
            ' A server-side failure shows the SMTP status code, the message and the full exception
            ' text in a message box, then False is returned.
            MessageBox.Show(ex.StatusCode.ToString() & ": " & ex.Message & vbCrLf + vbCrLf + ex.ToString(), "Send Email Failed")
        Catch ex As FormatException
            MessageBox.Show("FormatException: Check the email addresses..." & vbCrLf & _
                            "  They should all be of the form ""<Name>@<Address>""" & vbCrLf & _
                            "  Use "","" to separate multiple addresses", _
                            "Email addresses not formatted correctly.")
        Catch ex As Exception
            ' Any other error is only logged, with no message to the user, and False is returned.
            LogError.Write(ex, "SendEmailviaSMTP")
        End Try
        Return False
    End Function

#End Region

End Class
