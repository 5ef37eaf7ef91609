' Generates documents from templates for Act records, then attaches, opens, emails, prints or
' faxes them. Most failures are logged through LogError; PDFCreateFromTemplate is the exception
' and rethrows. Each template workflow builds a MergeDocuments bound to the records in play and
' produces one output file, either by merging the template or, for .REPX templates, through
' Reports.Run. In the opportunity and entity workflows, later steps run only when File.Exists
' finds that output: optional format conversion, attachment, the chosen follow-up action and an
' optional Attachment history. String keys in a PreferencesDataSet steer run modes, email
' templates, subject lines and history. Short overloads reorder or default arguments and forward
' to one full worker per record kind, which closes the MergeDocuments progress bar and disposes
' the instance when it is done.
#Region " Imports "

Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.Framework.Companies
Imports Act.Framework.Contacts

Imports Act.Framework.Opportunities
Imports Act.Framework.Groups
Imports Act.Framework.SupplementalFiles
Imports Gallanex.Common
Imports Gallanex.Common.Views
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities

Imports Act.Framework.CustomEntities
Imports Gallanex.Common.Reporting

Imports Gallanex.Common.Utilities.GallanexEnumorators

Imports SautinSoft


#End Region

''' <summary>
''' Has only Shared members and keeps no state between calls; each workflow creates its own
''' MergeDocuments where it needs one.
''' </summary>
Public Class Document


    ''' <summary>
    ''' Merges placeholders in a plain string for one contact, with LeftBracket and RightBracket
    ''' marking each placeholder. With "[" and "]", text such as "Dear [FirstName]" is handed to
    ''' MergeStringUsingBrackets, and its result is returned unchanged. EntityCreateFromTemplate
    ''' uses the same merge with "&lt;&lt;" and "&gt;&gt;" to build its default email greeting.
    ''' </summary>
    Public Shared Function ContactMergeUsingBrackets(ByVal HostApplication As Act.UI.ActApplication,
                                                     ByVal HostFramework As ActFramework,
                                                     ByVal sRawTextString As String,
                                                     ByVal LeftBracket As String,
                                                     ByVal RightBracket As String,
                                                     ByVal cContact As Contact,
                                                     ByVal PreferencesPrint As PreferencesDataSet) As String

        ' The instance is built for this single merge and is bound to the same contact that is
        ' then passed explicitly to MergeStringUsingBrackets.
        Dim myMergeDocuments As New MergeDocuments(HostApplication, HostFramework, cContact)

        Return myMergeDocuments.MergeStringUsingBrackets(sRawTextString, LeftBracket, RightBracket, cContact, PreferencesPrint)

    End Function

    ''' <summary>
    ''' Converts an RTF file to PDF with SautinSoft PdfMetamorphosis. It returns outFile only when
    ''' the converter reports code 0 and the file is actually on disk. Every other outcome,
    ''' including a thrown exception, is logged and the function reaches its end without a Return,
    ''' so the caller gets Nothing. OpportunityCreateFromTemplate relies on that Nothing to stop
    ''' before attaching.
    ''' </summary>
    Public Shared Function ConvertToPDF(ByVal inFile As String, ByVal outFile As String) As String

        Try

            Dim pdfMetamorphosis As New PdfMetamorphosis()

            ' The converter is given its serial before any conversion call is made.
            pdfMetamorphosis.SetSerial("YOUR-PDFMETAMORPHOSIS-SERIAL")

            ' Any earlier file at the target path is removed, so the later File.Exists check
            ' reflects this conversion and not a leftover from a previous run.
            If (IO.File.Exists(outFile)) Then
                IO.File.Delete(outFile)
            End If

            ' If the file is still present after the delete, that is logged, and the conversion
            ' still goes ahead against the same path.
            If (IO.File.Exists(outFile)) Then
                LogError.Write(New Exception("Create PDF error: "), "File exists: " + outFile + "'")
            End If

            '
            ' This line of code converts Rtf file to pdf.
            '
            Dim nError As Integer = pdfMetamorphosis.RtfToPdfConvertFile(inFile, outFile)

            ' nError = 0 => Good, File was converted succesfully. 
            If (nError = 0) Then
                ' A code of 0 is not enough on its own: the PDF must also exist. Otherwise both
                ' paths are logged and Nothing is returned.
                If (IO.File.Exists(outFile)) Then
                    Return outFile
                Else
                    LogError.Write(New Exception("ConvertToPDF"), "ConvertToPDF: In File='" & inFile & "' Out File ='" & outFile & "'")
                End If
            ElseIf (nError = 1) Then
                ' The converter's code 1 is reported as an unreadable RTF input, and code 2 below
                ' as a PDF that could not be created; neither case returns a path.
                LogError.Write(New Exception("ConvertToPDF: Cannot open RTF file"), ("Can't open RTF file: " + inFile))
            ElseIf (nError = 2) Then
                LogError.Write(New Exception("ConvertToPDF: Cannot create PDF file"), ("Can't create PDF file: " + outFile))
            Else
                ' Any other code is reported through ErrorTrace when the converter supplies one,
                ' using its message and stack trace. Without an ErrorTrace, a generic conversion
                ' error is logged against the input file.
                If Not (pdfMetamorphosis.ErrorTrace Is Nothing) Then
                    Dim exMessage As String = pdfMetamorphosis.ErrorTrace.Message
                    LogError.Write(New Exception(("ConvertToPDF: " + exMessage)), pdfMetamorphosis.ErrorTrace.StackTrace)
                Else
                    LogError.Write(New Exception("ConvertToPDF: error converting to PDF."), ("not enough memory (error converting): " + inFile))
                End If

            End If

        Catch ex As Exception
            ' Exceptions from the library or the file calls are logged with both paths and
            ' swallowed, so the result is again Nothing.
            LogError.Write(ex, "ConvertToPDF: In File='" & inFile & "' Out File ='" & outFile & "'")
        End Try

    End Function

    ''' <summary>
    ''' Opens the print dialog for an opportunity, optionally assigning a series document number
    ''' first. PreferencesEntity is typed Object, so GetValue is bound late and resolved at run
    ''' time. When "SeriesSwitch.Documents" equals "TRUE", the user picks a number, which replaces
    ''' sDocumentName, is stamped into a configured opportunity field and is saved before the dialog
    ''' opens. Any exception is logged under OpportunityPrint.
    ''' </summary>
    Public Shared Sub OpportunityPrint(ByVal HostApplication As Act.UI.ActApplication,
                                       ByVal HostFramework As ActFramework,
                                       ByVal cOpportunity As Opportunity,
                                       ByVal sDocumentName As String,
                                       ByVal PreferencesEntity As Object,
                                       ByVal PreferencesPrint As PreferencesDataSet)

        Try
            Dim lContinue As Boolean = True

            If PreferencesEntity.GetValue("SeriesSwitch.Documents") = "TRUE" Then

                ' The number dialog gets the host, the framework, the opportunity and the entity
                ' preferences. Its SelectedNumber becomes the document name that the print dialog
                ' receives.
                Dim myfrmNextNumber As New Views.frmNextNumber(HostApplication,
                                                               HostFramework,
                                                               cOpportunity,
                                                               PreferencesEntity)
                If myfrmNextNumber.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    sDocumentName = myfrmNextNumber.SelectedNumber
                    Dim StamppedFieldDescriptor As Act.Framework.MutableEntities.MutableEntityFieldDescriptor = Nothing
                    ' The field to stamp is named by the "SeriesSwitch.Documents.IncrementField"
                    ' preference and resolved through GetOpportunityFieldDescriptorByANYMutable.
                    ' If no descriptor comes back, the number is still used as the document name
                    ' but is not stored on the record.
                    StamppedFieldDescriptor = Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, CType(PreferencesEntity.GetValue("SeriesSwitch.Documents.IncrementField"), String))
                    If StamppedFieldDescriptor IsNot Nothing Then
                        ' A failure to set or save the field is logged on its own, so the print
                        ' dialog still opens with the chosen number.
                        Try
                            StamppedFieldDescriptor.SetValue(cOpportunity, sDocumentName)
                            cOpportunity.Update()
                        Catch ex As Exception
                            Gallanex.Common.Utilities.LogError.Write(ex, "MergeDocument:StamppedFieldDescriptor")
                        End Try
                    End If

                    Dim myfrmDialogPrint As New frmDialogPrintv12(HostFramework,
                                                                  HostApplication,
                                                                  cOpportunity,
                                                                  sDocumentName,
                                                                  PreferencesPrint,
                                                                  PreferencesEntity)
                    myfrmDialogPrint.ShowDialog()
                Else
                    ' Cancelling the number dialog skips the print dialog entirely; nothing is
                    ' stamped or saved.
                    lContinue = False
                End If
            Else
                ' Without series numbering, the application's current opportunity is saved first.
                ' That is the host's current record, not necessarily the cOpportunity passed to
                ' the dialog.
                HostApplication.ApplicationState.CurrentOpportunity.Update()

                Dim myfrmDialogPrint As New frmDialogPrintv12(HostFramework,
                                                              HostApplication,
                                                              cOpportunity,
                                                              sDocumentName,
                                                              PreferencesPrint,
                                                              PreferencesEntity)
                myfrmDialogPrint.ShowDialog()

            End If

        Catch ex As Exception
            LogError.Write(ex, "OpportunityPrint")
        End Try

    End Sub

    Public Shared Sub OpportunityEmail(ByVal cOpportunity As Act.Framework.Opportunities.Opportunity,
                                       ByVal sDocumentName As String)
        Try

            MessageBox.Show("Unsupported feature: OpportunityEmail")

        Catch ex As Exception
            LogError.Write(ex, "OpportunityEmail")
        End Try
    End Sub

    ''' <summary>
    ''' Overload that takes the framework before the application and forwards to the full version
    ''' with AutoExpandWordTable set to False.
    ''' </summary>
    Public Shared Sub OpportunityCreateFromTemplate(ByVal HostFramework As ActFramework,
                                                    ByVal HostApplication As Act.UI.ActApplication,
                                                    ByVal cOpportunity As Opportunity,
                                                    ByVal cContact As Contact,
                                                    ByVal sTemplate As String,
                                                    ByVal sNewDocumentName As String,
                                                    ByVal lCreateHistory As Boolean,
                                                    ByVal lAttach As Boolean,
                                                    ByVal intBeforeAction As Integer,
                                                    ByVal intAfterAction As Integer,
                                                    ByVal Preferences As PreferencesDataSet,
                                                    ByVal lMergeFields As Boolean)
        OpportunityCreateFromTemplate(HostApplication, HostFramework, cOpportunity, cContact, sTemplate, sNewDocumentName, lCreateHistory, lAttach, intBeforeAction, intAfterAction, False, Preferences, lMergeFields)
    End Sub

    ''' <summary>
    ''' Merges a template for an opportunity and its contact into the temp folder and converts the
    ''' result to PDF when asked. It then either attaches the file to the opportunity and its
    ''' related records and runs intAfterAction, or simply opens it. intBeforeAction picks the
    ''' output format and intAfterAction the follow-up, both compared with GallanexEnumorators
    ''' values. With lCreateHistory set, an Attachment history is written, linked according to the
    ''' current view.
    ''' </summary>
    Public Shared Sub OpportunityCreateFromTemplate(ByVal HostApplication As Act.UI.ActApplication,
                                                    ByVal HostFramework As ActFramework,
                                                    ByVal cOpportunity As Opportunity,
                                                    ByVal cContact As Contact,
                                                    ByVal sTemplate As String,
                                                    ByVal sNewDocumentName As String,
                                                    ByVal lCreateHistory As Boolean,
                                                    ByVal lAttach As Boolean,
                                                    ByVal intBeforeAction As Integer,
                                                    ByVal intAfterAction As Integer,
                                                    ByVal AutoExpandWordTable As Boolean,
                                                    ByVal PreferencesPrint As PreferencesDataSet,
                                                    ByVal lMergeFields As Boolean)

        Try
            ' One MergeDocuments instance serves the main document and, for the Email action, the
            ' message-body template as well. It is closed and disposed at the end of the normal
            ' path and also before the early return after a failed PDF conversion.
            Dim myMergeDocuments As New MergeDocuments(HostApplication, HostFramework, cContact, cOpportunity)
            Dim sFileName As String

            myMergeDocuments.EmptyReturnString = String.Empty
            Dim sDisplayName As String = sTemplate.Substring((sTemplate.LastIndexOf("\") + 1))
            ' The extension runs from the last dot and is upper-cased, so "C:\Tpl\Quote.adt" gives
            ' ".ADT", which becomes ".DOC" below. A template path with no dot makes LastIndexOf
            ' return -1. Substring then throws, and the outer catch logs the error, so nothing is
            ' produced.
            Dim sExt As String = sTemplate.Substring((sTemplate.ToString.LastIndexOf("."))).ToUpper

            ' .TPL templates produce .WPA output and .ADT templates produce .DOC output. Any other
            ' extension passes through unchanged unless the format selection below replaces it.
            If sExt = ".TPL" Then
                sExt = ".WPA"
            ElseIf sExt = ".ADT" Then
                sExt = ".DOC"
            End If

            Dim lContinue As Boolean = True
            ' The output format can override the extension. Word keeps the extension derived from
            ' the template, PDF, Email and Print merge to .RTF, and HTML and Fax merge to .HTM.
            ' Values not listed keep the derived extension. PDF and Print later convert the RTF to
            ' PDF.
            Select Case intBeforeAction
                Case Gallanex.Common.Utilities.GallanexEnumorators.DocumentType.Word
                Case Gallanex.Common.Utilities.GallanexEnumorators.DocumentType.PDF
                    sExt = ".RTF"
                Case Gallanex.Common.Utilities.GallanexEnumorators.DocumentType.HTML
                    sExt = ".HTM"
                Case Gallanex.Common.Utilities.GallanexEnumorators.DocumentType.Email
                    sExt = ".RTF"
                Case Gallanex.Common.Utilities.GallanexEnumorators.DocumentType.Fax
                    sExt = ".HTM"
                Case Gallanex.Common.Utilities.GallanexEnumorators.DocumentType.Print
                    sExt = ".RTF"
            End Select

            sFileName = String.Empty
            ' The merge writes into the system temp folder under sNewDocumentName with the chosen
            ' extension. The returned path is then checked with File.Exists, and if nothing is
            ' there, attachment, follow-up and history are all skipped without a message.
            sFileName = myMergeDocuments.MergeTemplate(Nothing,
                                                       sTemplate,
                                                       IO.Path.GetTempPath(),
                                                       sNewDocumentName,
                                                       sExt,
                                                       AutoExpandWordTable,
                                                       PreferencesPrint,
                                                       lMergeFields)
            If IO.File.Exists(sFileName) Then

                ' PDF and Print both pass the merged RTF to ConvertToPDF, writing to the temp
                ' folder as sNewDocumentName plus ".PDF"; for example, "Quote7" becomes
                ' "<temp>\Quote7.PDF". From this point sFileName names the PDF, so the PDF is what
                ' gets attached, opened and named in history.
                If intBeforeAction = Gallanex.Common.Utilities.GallanexEnumorators.DocumentType.PDF Or intBeforeAction = Gallanex.Common.Utilities.GallanexEnumorators.DocumentType.Print Then
                    'convert RTF to Convert PDF
                    sFileName = ConvertToPDF(sFileName, IO.Path.GetTempPath & sNewDocumentName & ".PDF")
                    ' ConvertToPDF returns Nothing on any failure. The merge helper is then
                    ' cleaned up, and the method returns without attaching, opening or writing
                    ' history.
                    If sFileName Is Nothing Then
                        myMergeDocuments.ProgressBarClose()
                        myMergeDocuments.Dispose(True)
                        Exit Sub
                    End If
                End If
                If lAttach Then

                    ' The file is attached to the opportunity and to every contact, group and
                    ' company linked to it, using its bare file name; "C:\Temp\Quote7.PDF" is
                    ' shown as "Quote7.PDF". If this returns Nothing, no follow-up action runs,
                    ' but history can still be written below.
                    Dim myAttachment As Attachment = myMergeDocuments.DocumentAttach(cOpportunity.GetContacts(Nothing), cOpportunity.GetGroups(Nothing), cOpportunity.GetCompanies(Nothing), cOpportunity, sFileName, sFileName.Substring((sFileName.LastIndexOf("\") + 1)))

                    If myAttachment IsNot Nothing Then
                        ' Follow-up actions work on the stored attachment's FileName rather than
                        ' the temp file. Values not listed here do nothing more after attaching.
                        Select Case intAfterAction
                            Case Gallanex.Common.Utilities.GallanexEnumorators.DocumentAction.None

                                ' The confirmation uses DocEngine.AssemblyInfo.Product as its
                                ' caption.
                                MessageBox.Show("Document was attached : " & myAttachment.DisplayName, DocEngine.AssemblyInfo.Product, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                            Case Gallanex.Common.Utilities.GallanexEnumorators.DocumentAction.Open
                                myMergeDocuments.DocumentOpen(HostApplication, myAttachment.FileName, cContact, PreferencesPrint)
                            Case Gallanex.Common.Utilities.GallanexEnumorators.DocumentAction.Email
                                Dim sMessageBody As String = String.Empty
                                ' An optional HTML body comes from the "Email.Template"
                                ' preference. When it names an existing file, that template is
                                ' merged again through the same instance with a .HTM extension,
                                ' and the body is read back from the temp path built from its file
                                ' name plus ".HTM". With no preference, or when the file is
                                ' missing, the body stays empty.
                                If PreferencesPrint.GetValue("Email.Template") <> "" Then
                                    If IO.File.Exists(PreferencesPrint.GetValue("Email.Template")) Then
                                        Dim sMessageTemplate As String = PreferencesPrint.GetValue("Email.Template")
                                        ' For "C:\T\Body.htm" the file name is "Body.htm" and the
                                        ' path read back is "<temp>\Body.htm.HTM". A name without
                                        ' a dot makes the following Substring throw; the outer
                                        ' catch logs it, and the rest of the method, history
                                        ' included, is skipped.
                                        Dim sMessageFile As String = sMessageTemplate.Substring((sMessageTemplate.LastIndexOf("\") + 1))
                                        Dim sMessageFileShort As String = sMessageFile.Substring(0, sMessageFile.LastIndexOf("."))
                                        Dim sMessageExt As String = sMessageFile.Substring((sMessageFile.LastIndexOf(".")))
                                        myMergeDocuments.MergeTemplate(Nothing, sMessageTemplate, IO.Path.GetTempPath(), sMessageFile, ".HTM", AutoExpandWordTable, PreferencesPrint, lMergeFields)
                                        sMessageBody = myMergeDocuments.GetMessageBody(IO.Path.GetTempPath() & sMessageFile & ".HTM", PreferencesPrint)
                                    End If
                                End If

                                ' The subject comes from the merge's EmailSubjectLine when that is
                                ' non-empty, otherwise from the attachment's display name. IIf
                                ' evaluates both branches, so EmailSubjectLine is called twice.
                                Email.SendEmailviaOutLook(cContact, IIf(sMessageBody <> String.Empty, sMessageBody, String.Empty), IIf(myMergeDocuments.EmailSubjectLine(PreferencesPrint) <> String.Empty, myMergeDocuments.EmailSubjectLine(PreferencesPrint), myAttachment.DisplayName), lCreateHistory, False, False, myAttachment.FileName, True)

                            ' PrintStart sends the attachment's own content as the message body
                            ' and attaches no file. The subject is EmailSubjectLine, or else the
                            ' display name cut at its first dot, so "Quote.v2.doc" gives "Quote".
                            Case Gallanex.Common.Utilities.GallanexEnumorators.DocumentAction.PrintStart
                                Dim sMessageBody As String = String.Empty
                                sMessageBody = myMergeDocuments.GetMessageBody(myAttachment.FileName, PreferencesPrint)

                                Email.SendEmailviaOutLook(cContact,
                                                          sMessageBody,
                                                          IIf(myMergeDocuments.EmailSubjectLine(PreferencesPrint) <> String.Empty, myMergeDocuments.EmailSubjectLine(PreferencesPrint), IIf(myAttachment.DisplayName.IndexOf(".") <> -1, myAttachment.DisplayName.ToString.Substring(0, myAttachment.DisplayName.IndexOf(".")), myAttachment.DisplayName)),
                                                          lCreateHistory, False, False, String.Empty, True)
                            ' Printing uses the shell "print" verb on the attachment file with a
                            ' hidden window, so the program registered for that file type does the
                            ' printing. Process.Start does not wait for the job to finish.
                            Case Gallanex.Common.Utilities.GallanexEnumorators.DocumentAction.Print
                                Dim myStartPrinter As New ProcessStartInfo
                                myStartPrinter.Verb = "print"
                                myStartPrinter.WindowStyle = ProcessWindowStyle.Hidden
                                myStartPrinter.FileName = myAttachment.FileName
                                myStartPrinter.UseShellExecute = True
                                System.Diagnostics.Process.Start(myStartPrinter)
                            Case Gallanex.Common.Utilities.GallanexEnumorators.DocumentAction.Fax
                                ' The fax number and full name are read from the contact by their
                                ' Act field names. An empty fax number skips faxing without any
                                ' message to the user.
                                Dim sFaxNumber As String = CStr(cContact.Fields("TBL_CONTACT.FAX_PHONE", True))
                                Dim sContactName As String = CStr(cContact.Fields("TBL_CONTACT.FULLNAME", True))

                                If sFaxNumber <> "" Then
                                    Try
                                        Dim lContinue1 As Boolean = True
                                        Dim objFaxEntity
                                        ' The fax server is reached through late-bound COM using
                                        ' the "Faxserver.FaxServer" ProgID on the local machine. A
                                        ' fax document is created from the attachment, addressed,
                                        ' sent and the server disconnected, followed by a
                                        ' one-second pause. Errors are shown to the user rather
                                        ' than logged, and they do not prevent history from being
                                        ' written.
                                        objFaxEntity = CreateObject("Faxserver.FaxServer")
                                        objFaxEntity.Connect(System.Environment.MachineName)
                                        With objFaxEntity.CreateDocument(myAttachment.FileName)
                                            .FaxNumber = sFaxNumber
                                            .RecipientName = sContactName
                                            .DisplayName = myAttachment.DisplayName
                                            Dim iJunk As Integer = .Send
                                        End With
                                        objFaxEntity.Disconnect()
                                        objFaxEntity = Nothing
                                        Threading.Thread.Sleep(1000)
                                    Catch ex As Exception
                                        MessageBox.Show(ex.Message)
                                    End Try
                                End If
                        End Select
                    End If
                Else
                    ' When not attaching, the merged or converted file is opened directly from the
                    ' temp folder, and intAfterAction is not consulted.
                    If IO.File.Exists(sFileName) Then
                        myMergeDocuments.DocumentOpen(HostApplication, sFileName, cContact, PreferencesPrint)
                    End If
                End If

                ' History text uses the bare output and template names. Attaching "Quote7.PDF"
                ' made from "Quote.adt" gives the description "Document attached: 'Quote7.PDF'"
                ' and notes naming "Quote.adt".
                If lCreateHistory Then

                    Dim sHistoryDescription As String = String.Empty

                    If lAttach Then
                        sHistoryDescription = "Document attached: '" & sFileName.Substring(sFileName.LastIndexOf("\") + 1) & "'"
                    Else
                        sHistoryDescription = "Document created: '" & sFileName.Substring(sFileName.LastIndexOf("\") + 1) & "'"
                    End If

                    Dim sHistoryNotes As String = String.Empty
                    If lAttach Then
                        sHistoryNotes = "A document from template '" & sTemplate.Substring((sTemplate.LastIndexOf("\") + 1)) & "' was created and attached."
                    Else
                        sHistoryNotes = "A document from template '" & sTemplate.Substring((sTemplate.LastIndexOf("\") + 1)) & "' was created but was NOT attached."
                    End If

                    ' In the opportunity detail or list view, the Attachment history is linked to
                    ' both the contact and the opportunity; in any other view, only to the
                    ' contact. Both variants pass an empty Guid and use the current time as start
                    ' and end.
                    Select Case HostApplication.CurrentViewName
                        Case "Act.UI.IOpportunityDetailView", "Act.UI.IOpportunityView"
                            Dim cHistory As Act.Framework.Histories.History = HostFramework.Histories.CreateHistory(cContact,
                                                                                                                cOpportunity,
                                                                                                                System.Guid.Empty,
                                                                                                                HostFramework.Histories.GetHistoryType("Attachment"),
                                                                                                                False,
                                                                                                                System.DateTime.Now,
                                                                                                                System.DateTime.Now,
                                                                                                                sHistoryDescription,
                                                                                                                sHistoryNotes)

                            cHistory.Update() 'this updates the History table

                        Case Else

                            Dim cHistory As Act.Framework.Histories.History = HostFramework.Histories.CreateHistory(cContact,
                                                                 System.Guid.Empty,
                                                                 HostFramework.Histories.GetHistoryType("Attachment"),
                                                                 False,
                                                                 System.DateTime.Now,
                                                                 System.DateTime.Now,
                                                                 sHistoryDescription,
                                                                 sHistoryNotes)

                            cHistory.Update() 'this updates the History table
                    End Select

                End If   ''end History

            End If   ' file exists

            ' This cleanup runs whether or not the output file existed.
            myMergeDocuments.ProgressBarClose()
            myMergeDocuments.Dispose(True)

        Catch ex As Exception
            ' "The RPC server is unavailable." is 30 characters long, so Length > 29 guarantees
            ' that Substring(0, 30) cannot throw. That case is logged and also shown to the user
            ' in two message boxes; any other exception is only logged.
            If ex.Message.Length > 29 Then
                If ex.Message.Substring(0, 30) = "The RPC server is unavailable." Then
                    LogError.Write(ex, "Document: The RPC server is unavailable")
                    MessageBox.Show(ex.Message, "ACT", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    MessageBox.Show("Word was not responding 2. Please try again.", "ACT", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    LogError.Write(ex, "Document: OpportunityCreateFromTemplate")
                End If
            Else

                LogError.Write(ex, "Document: OpportunityCreateFromTemplate")
            End If
        End Try


    End Sub

    '''''''''''''''''''''''''''''''''''''''''''''''
    ''Entity 
    Public Shared Sub EntityPrint(ByVal cOpportunity As Opportunity,
                                  ByVal sDocumentName As String)
        Try
            MessageBox.Show("Unsupported feature: EntityPrint")


        Catch ex As Exception
            LogError.Write(ex, "OpportunityPrint")
        End Try

    End Sub

    Public Shared Sub EntityEmail(ByVal cOpportunity As Opportunity,
                                  ByVal sDocumentName As String)
        Try

            MessageBox.Show("Unsupported feature: EntityEmail")

        Catch ex As Exception
            LogError.Write(ex, "OpportunityEmail")
        End Try
    End Sub

    ''signature change for EntityCreateFromDesktopShortcut
    Public Shared Sub EntityCreateFromTemplate(ByVal oWord As Object,
                                               ByVal HostApplication As Act.UI.ActApplication,
                                               ByVal HostFramework As ActFramework,
                                               ByVal HostTableName As String,
                                               ByVal EntityDataRow As DataRow,
                                               ByVal EntityManager As Object,
                                               ByVal Entity As Object,
                                               ByVal CurrentContact As Contact,
                                               ByVal CurrentCompany As Company,
                                               ByVal CurrentGroup As Group,
                                               ByVal CurrentOpportunity As Opportunity,
                                               ByVal CurrentActivity As Activity,
                                               ByVal Template As String,
                                               ByVal DocumentType As Gallanex.Common.Utilities.GallanexEnumorators.DocumentType,
                                               ByVal DocumentAction As Gallanex.Common.Utilities.GallanexEnumorators.DocumentAction,
                                               ByVal PreferencesPrint As PreferencesDataSet,
                                               ByVal lMergeFields As Boolean,
                                               ByVal currentRecordOnly As Boolean)
        ' Forwards to the full worker with these values: the document name is the template file
        ' name without extension, and the fixed value 10 fills the table-name slot, so the
        ' HostTableName string is not forwarded. There are no parent or child entities.
        ' CreateHistory, Attach, AutoExpandWordTable, AttachToAll, every per-type attach flag and
        ' lPreview are all True.
        EntityCreateFromTemplate(oWord,
                                       HostApplication,
                                       HostFramework,
                                       10,
                                       EntityDataRow,
                                       Entity,
                                       EntityManager,
                                       Nothing,
                                       Nothing,
                                       Nothing,
                                       Nothing,
                                       CurrentContact,
                                       CurrentCompany,
                                       CurrentGroup,
                                       CurrentOpportunity,
                                       CurrentActivity,
                                       Template,
                                       Gallanex.Common.Utilities.Computer.JustFileNameNoExt(Template),
                                       True,
                                       True,
                                       DocumentType,
                                       DocumentAction,
                                       True,
                                       True,
                                       True,
                                       True,
                                       True,
                                       True,
                                       PreferencesPrint,
                                       True,
                                       lMergeFields,
                                       currentRecordOnly)
    End Sub

    ''' <summary>
    ''' Same as the overload above, except that the caller supplies DocumentName instead of it being
    ''' derived from the template.
    ''' </summary>
    Public Shared Sub EntityCreateFromTemplate(ByVal oWord As Object,
                                               ByVal HostApplication As Act.UI.ActApplication,
                                               ByVal HostFramework As ActFramework,
                                               ByVal HostTableName As String,
                                               ByVal EntityDataRow As DataRow,
                                               ByVal EntityManager As Object,
                                               ByVal Entity As Object,
                                               ByVal CurrentContact As Contact,
                                               ByVal CurrentCompany As Company,
                                               ByVal CurrentGroup As Group,
                                               ByVal CurrentOpportunity As Opportunity,
                                               ByVal CurrentActivity As Activity,
                                               ByVal Template As String,
                                               ByVal DocumentName As String,
                                               ByVal DocumentType As Gallanex.Common.Utilities.GallanexEnumorators.DocumentType,
                                               ByVal DocumentAction As Gallanex.Common.Utilities.GallanexEnumorators.DocumentAction,
                                               ByVal PreferencesPrint As PreferencesDataSet,
                                               ByVal lMergeFields As Boolean,
                                               ByVal currentRecordOnly As Boolean)
        EntityCreateFromTemplate(oWord,
                                       HostApplication,
                                       HostFramework,
                                       10,
                                       EntityDataRow,
                                       Entity,
                                       EntityManager,
                                       Nothing,
                                       Nothing,
                                       Nothing,
                                       Nothing,
                                       CurrentContact,
                                       CurrentCompany,
                                       CurrentGroup,
                                       CurrentOpportunity,
                                       CurrentActivity,
                                       Template,
                                       DocumentName,
                                       True,
                                       True,
                                       DocumentType,
                                       DocumentAction,
                                       True,
                                       True,
                                       True,
                                       True,
                                       True,
                                       True,
                                       PreferencesPrint,
                                       True,
                                       lMergeFields,
                                       currentRecordOnly)
    End Sub

    ''' <summary>
    ''' Full worker for custom sub-entity and record documents. It builds a MergeDocuments bound to
    ''' the entity, its parent, the child list and the current contact, company, group, opportunity
    ''' and activity. It works out the output extension and file name, then produces the file either
    ''' by running a .REPX report or by merging the template. When the file exists, it is attached
    ''' to the entity's related records or to the current ones, DocumentAction runs, and optionally
    ''' an Attachment history is written for the current contact.
    ''' </summary>
    Public Shared Sub EntityCreateFromTemplate(ByVal oWord As Object,
                                               ByVal HostApplication As Act.UI.ActApplication,
                                               ByVal HostFramework As ActFramework,
                                               ByVal HostTableName As ACTData.ACTTableName,
                                               ByVal EntityDataRow As DataRow,
                                               ByVal Entity As CustomSubEntityGallanex,
                                               ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex),
                                               ByVal EntityParent As CustomSubEntityGallanex,
                                               ByVal EntityParentManager As CustomSubEntityManager(Of CustomSubEntityGallanex),
                                               ByVal EntityListChild As CustomEntityList(Of CustomSubEntityGallanex),
                                               ByVal EntityListChildManager As CustomSubEntityManager(Of CustomSubEntityGallanex),
                                               ByVal CurrentContact As Contact,
                                               ByVal CurrentCompany As Company,
                                               ByVal CurrentGroup As Group,
                                               ByVal CurrentOpportunity As Opportunity,
                                               ByVal CurrentActivity As Activity,
                                               ByVal Template As String,
                                               ByVal NewDocumentName As String,
                                               ByVal CreateHistory As Boolean,
                                               ByVal Attach As Boolean,
                                               ByVal DocumentType As GallanexEnumorators.DocumentType,
                                               ByVal DocumentAction As GallanexEnumorators.DocumentAction,
                                               ByVal AutoExpandWordTable As Boolean,
                                               ByVal AttachToAll As Boolean,
                                               ByVal AttachContacts As Boolean,
                                               ByVal AttachGroups As Boolean,
                                               ByVal AttachCompanies As Boolean,
                                               ByVal AttachOpportnities As Boolean,
                                               ByVal PreferencesPrint As PreferencesDataSet,
                                               ByVal lPreview As Boolean,
                                               ByVal lMergeFields As Boolean,
                                               ByVal currentRecordOnly As Boolean)


        ' Declared outside the Try so that the catch can still close and dispose the instance when
        ' a failure comes after construction.
        Dim myMergeDocuments As MergeDocuments = Nothing
        Try

            myMergeDocuments = New MergeDocuments(HostApplication,
                                                       HostFramework,
                                                       HostTableName,
                                                       EntityDataRow,
                                                       Entity,
                                                       EntityManager,
                                                       EntityParent,
                                                       EntityParentManager,
                                                       EntityListChild,
                                                       EntityListChildManager,
                                                       CurrentActivity,
                                                       CurrentOpportunity,
                                                       CurrentContact,
                                                       CurrentCompany,
                                                       CurrentGroup,
                                                       PreferencesPrint,
                                                       lMergeFields)

            myMergeDocuments.EmptyReturnString = String.Empty
            Dim sDisplayName As String = String.Empty
            Dim sExt As String = String.Empty

            ' Parsing is guarded because a template path without a dot, such as a folder, makes
            ' Substring throw. The error is logged and sExt stays empty, so the merge receives no
            ' extension unless Attach sets one below.
            Try
                sDisplayName = Template.Substring((Template.LastIndexOf("\") + 1))
                sExt = Template.Substring((Template.ToString.LastIndexOf("."))).ToUpper
            Catch ex As Exception
                'it's possible that the template is a folder
                'this happens when all the templates are being processed
                LogError.Write(ex, "EntityCreateFromTemplate: Template=" & Template)
            End Try

            If sExt = ".TPL" Then
                sExt = ".WPA"
            ElseIf sExt = ".ADT" Then
                sExt = ".DOC"
            End If

            ' When attaching, DocumentType fixes the extension: Word gives .DOC, HTML .HTM, PDF
            ' .PDF and Email .RTF, while SameAsTemplate keeps the one derived from the template.
            ' Without Attach, the derived extension is kept whatever DocumentType says.
            If Attach Then
                Select Case DocumentType
                    Case GallanexEnumorators.DocumentType.Word
                        sExt = ".DOC"
                    Case GallanexEnumorators.DocumentType.HTML
                        sExt = ".HTM"
                    Case GallanexEnumorators.DocumentType.PDF
                        sExt = ".PDF"
                    Case GallanexEnumorators.DocumentType.Email
                        sExt = ".RTF"
                        sExt = ".RTF"
                    Case GallanexEnumorators.DocumentType.SameAsTemplate
                End Select
            End If
            Dim sFileName As String = String.Empty


            ' A name such as "<<Contact Last Name>>" is treated as a field reference. The markers
            ' are removed, the first word is taken as the table and the rest as the field, both
            ' upper-cased, giving table "CONTACT" and field "LAST NAME". The name is then replaced
            ' with that field's value on the matching current record. Both markers must be
            ' present, and they are removed wherever they occur.
            If NewDocumentName.Contains("<<") And NewDocumentName.Contains(">>") Then
                NewDocumentName = NewDocumentName.Replace("<<", "").Replace(">>", "").Trim

                Dim sFieldName As String = String.Empty
                Dim sTableName As String = String.Empty

                ' With no space in the name, sFieldName is already set to the whole text before
                ' Substring(0, -1) throws for the table. The error is logged, the table stays
                ' empty, no case matches, and the stripped text becomes the document name.
                Try
                    sFieldName = NewDocumentName.Substring(NewDocumentName.IndexOf(" ") + 1).ToUpper().Trim
                    sTableName = NewDocumentName.Substring(0, NewDocumentName.IndexOf(" ")).ToUpper
                Catch ex As Exception
                    LogError.Write(ex, "EntityCreateFromTemplate NewDocumentName=" & NewDocumentName)
                End Try


                ' Only CONTACT, COMPANY, GROUP and OPPORTUNITY are recognised. Any other table
                ' word, a missing current record or an unresolved field leaves the stripped text
                ' as the name.
                Select Case sTableName
                    Case "CONTACT"
                        If CurrentContact IsNot Nothing Then
                            Dim myFieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY(sFieldName, HostFramework)
                            If myFieldDescriptor IsNot Nothing Then NewDocumentName = CStr(myFieldDescriptor.GetValue(CurrentContact))
                        End If

                    Case "COMPANY"
                        If CurrentCompany IsNot Nothing Then
                            Dim myFieldDescriptor As Act.Framework.Companies.CompanyFieldDescriptor = Gallanex.Common.Classes.Companies.GetCompanyFieldDescriptorByANY(sFieldName, HostFramework)
                            If myFieldDescriptor IsNot Nothing Then NewDocumentName = CStr(myFieldDescriptor.GetValue(CurrentCompany))
                        End If

                    Case "GROUP"
                        If CurrentGroup IsNot Nothing Then
                            Dim myFieldDescriptor As Act.Framework.Groups.GroupFieldDescriptor = Gallanex.Common.Classes.Groups.GetGroupFieldDescriptorByANY(sFieldName, HostFramework)
                            If myFieldDescriptor IsNot Nothing Then NewDocumentName = CStr(myFieldDescriptor.GetValue(CurrentGroup))
                        End If

                    Case "OPPORTUNITY"
                        If CurrentOpportunity IsNot Nothing Then
                            Dim myFieldDescriptor As Act.Framework.MutableEntities.MutableEntityFieldDescriptor = Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, sFieldName)
                            If myFieldDescriptor IsNot Nothing Then NewDocumentName = CStr(myFieldDescriptor.GetValue(CurrentOpportunity))
                        End If
                End Select
            End If

            ' Stripping runs after substitution, so a field value taken from a record is cleaned
            ' of invalid file name characters too. The empty second argument is the replacement
            ' text.
            NewDocumentName = Gallanex.Common.Utilities.Strings.StripInvalidFileNameChars(NewDocumentName, "")


            ' .REPX templates are reports. They run through Reports.Run against a target table
            ' chosen from the current view, and their output goes to the "Document.Location"
            ' preference folder rather than the temp folder.
            If Template.ToUpper.EndsWith(".REPX") Then

                ' The target starts as -1 cast to ACTTableName and keeps that value for any view
                ' not listed, including the report list and dashboard views, whose cases are
                ' empty.
                Dim prvCurrentTargetTableName As Gallanex.Common.Classes.ACTData.ACTTableName = CType(-1, Gallanex.Common.Classes.ACTData.ACTTableName)
                ' Detail and list views of the same record kind map to the same table, and the
                ' calendar and task views both map to calendar events.
                Select Case HostApplication.CurrentViewName
                    Case "Act.UI.IContactDetailView"
                        prvCurrentTargetTableName = Gallanex.Common.Classes.ACTData.ACTTableName.TBL_CONTACT
                    Case "Act.UI.IContactListView"
                        prvCurrentTargetTableName = Gallanex.Common.Classes.ACTData.ACTTableName.TBL_CONTACT

                    Case "Act.UI.ICompanyDetailView"
                        prvCurrentTargetTableName = Gallanex.Common.Classes.ACTData.ACTTableName.TBL_COMPANY
                    Case "Act.UI.ICompanyListView"
                        prvCurrentTargetTableName = Gallanex.Common.Classes.ACTData.ACTTableName.TBL_COMPANY


                    Case "Act.UI.IGroupDetailView"
                        prvCurrentTargetTableName = Gallanex.Common.Classes.ACTData.ACTTableName.TBL_GROUP
                    Case "Act.UI.IGroupListView"
                        prvCurrentTargetTableName = Gallanex.Common.Classes.ACTData.ACTTableName.TBL_GROUP

                    Case "Act.UI.IOpportunityDetailView"
                        prvCurrentTargetTableName = Gallanex.Common.Classes.ACTData.ACTTableName.TBL_OPPORTUNITY
                    Case "Act.UI.IOpportunityView"
                        prvCurrentTargetTableName = Gallanex.Common.Classes.ACTData.ACTTableName.TBL_OPPORTUNITY

                    Case "Act.UI.ICalendarView" 'Daily, weekly, monthly, yearly
                        prvCurrentTargetTableName = Gallanex.Common.Classes.ACTData.ACTTableName.TBL_CALENDAR_EVENT
                    Case "Act.UI.ITaskView"
                        prvCurrentTargetTableName = Gallanex.Common.Classes.ACTData.ACTTableName.TBL_CALENDAR_EVENT


                    Case "Act.UI.IReportListView" 'Act
                    Case "Act.UI.IDashboardView" 'Act
                End Select

                Dim myRunMode As Reports.RunMode = Reports.RunMode.InternalAutoRun
                ' The run mode comes from the "Report.RunMode.v12" preference. Empty or unknown
                ' values fall back to InternalAutoRun, which is also the starting value.
                Select Case PreferencesPrint.GetValue("Report.RunMode.v12")
                    Case "ProcessAutoRun"
                        myRunMode = Reports.RunMode.ProcessAutoRun
                    Case "InternalRun"
                        myRunMode = Reports.RunMode.InternalRun
                    Case "InternalAutoRun"
                        myRunMode = Reports.RunMode.InternalAutoRun
                    Case "ProcessStart"
                        myRunMode = Reports.RunMode.ProcessStart
                    Case "ProcessStartAdmin"
                        myRunMode = Reports.RunMode.ProcessStartAdmin
                    Case Else
                        myRunMode = Reports.RunMode.InternalAutoRun
                End Select

                ' The report receives the document type, the target table, every current record,
                ' the entity manager and entity, and currentRecordOnly. Its return value is
                ' treated as the output path and checked with File.Exists below.
                sFileName = Reports.Run(HostFramework,
                            HostApplication,
                            Gallanex.Common.Reporting.Data.SecurityRoles.Owner,
                            myRunMode,
                            Template,
                            PreferencesPrint.GetValue("Document.Location"),
                            NewDocumentName,
                            DocumentType,
                            prvCurrentTargetTableName,
                            CurrentContact,
                            CurrentCompany,
                            CurrentGroup,
                            CurrentOpportunity,
                            CurrentActivity,
                            EntityManager,
                            Entity,
                            currentRecordOnly, "")


            Else

                ' Other templates are merged into the temp folder, with oWord passed through to
                ' the merge. The returned path is the file that later steps attach or open.
                sFileName = myMergeDocuments.MergeTemplate(oWord,
                                                          Template,
                                                          IO.Path.GetTempPath,
                                                          NewDocumentName,
                                                          sExt,
                                                          AutoExpandWordTable,
                                                          PreferencesPrint,
                                                          lMergeFields)
            End If

            If IO.File.Exists(sFileName) Then


                If Attach Then


                    ' The attachment display name is the bare file name, so "C:\Temp\Invoice
                    ' 12.DOC" is shown as "Invoice 12.DOC".
                    Dim sDisplayNameAttachment As String = sFileName.Substring((sFileName.LastIndexOf("\") + 1))

                    Try
                        sDisplayNameAttachment = sFileName.Substring((sFileName.LastIndexOf("\") + 1))

                    Catch ex As Exception
                        LogError.Write(ex, "EntityCreateFromTemplate sDisplayName=" & sFileName)
                    End Try

                    Dim myAttachment As Attachment = Nothing
                    ' With AttachToAll and an entity, the file is attached through the entity to
                    ' the record kinds whose flags are set. Otherwise it is attached to the
                    ' current contact, group, company and opportunity.
                    If AttachToAll And Entity IsNot Nothing Then
                        myAttachment = myMergeDocuments.DocumentAttach(HostFramework, Entity, AttachContacts, AttachGroups, AttachCompanies, AttachOpportnities, sFileName, sDisplayNameAttachment)
                    Else
                        myAttachment = myMergeDocuments.DocumentAttach(HostFramework, CurrentContact, CurrentGroup, CurrentCompany, CurrentOpportunity, sFileName, sDisplayNameAttachment)
                    End If

                    If myAttachment IsNot Nothing Then

                        ' None does nothing further, Attach only confirms, and Open opens the
                        ' stored attachment for the current contact. Any action not listed does
                        ' nothing after attaching.
                        Select Case DocumentAction
                            Case GallanexEnumorators.DocumentAction.None
                                Dim sHistoryNotes As String = ""
                            Case GallanexEnumorators.DocumentAction.Attach
                                MessageBox.Show("Document was attached : " & myAttachment.DisplayName, "Impact Act", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Case GallanexEnumorators.DocumentAction.Open
                                myMergeDocuments.DocumentOpen(HostApplication, myAttachment.FileName, CurrentContact, PreferencesPrint)
                            Case GallanexEnumorators.DocumentAction.Email
                                Dim sMessageBody As String = String.Empty
                                If PreferencesPrint.GetValue("Email.Template") <> "" Then
                                    If IO.File.Exists(PreferencesPrint.GetValue("Email.Template")) Then
                                        Dim sMessageTemplate As String = PreferencesPrint.GetValue("Email.Template")
                                        Dim sMessageFile As String = String.Empty
                                        Dim sMessageFileShort As String = String.Empty
                                        Dim sMessageExt As String = String.Empty

                                        ' Parse errors are logged here instead of ending the
                                        ' action. sMessageFile is set before the Substring that
                                        ' can throw, so the merge still receives the file name.
                                        Try
                                            sMessageFile = sMessageTemplate.Substring((sMessageTemplate.LastIndexOf("\") + 1))
                                            sMessageFileShort = sMessageFile.Substring(0, sMessageFile.LastIndexOf("."))
                                            sMessageExt = sMessageFile.Substring((sMessageFile.LastIndexOf(".")))
                                        Catch ex As Exception
                                            LogError.Write(ex, "EntityCreateFromTemplate sMessageTemplate=" & sMessageTemplate)
                                        End Try


                                        myMergeDocuments.MergeTemplate(Nothing, sMessageTemplate, IO.Path.GetTempPath(), sMessageFile, ".HTM", AutoExpandWordTable, PreferencesPrint, lMergeFields)

                                        sMessageBody = myMergeDocuments.GetMessageBody(IO.Path.GetTempPath & sMessageFile & ".HTM", PreferencesPrint)
                                    End If
                                Else
                                    sMessageBody = myMergeDocuments.MergeStringUsingBrackets("Hi <<FullName>>,", "<<", ">>", CurrentContact, PreferencesPrint)
                                End If


                                ' The subject is the attachment display name without its
                                ' extension. With "Document.Name.StripGUID" set to TRUE, the
                                ' locally produced sFileName is attached; otherwise the stored
                                ' attachment's FileName. lPreview is passed through to the send
                                ' call.
                                If PreferencesPrint.GetValue("Document.Name.StripGUID") = "TRUE" Then
                                    Email.SendEmailviaOutLook(CurrentContact,
                                                              IIf(sMessageBody <> String.Empty, sMessageBody, String.Empty),
                                                              Gallanex.Common.Utilities.Computer.JustFileNameNoExt(myAttachment.DisplayName),
                                                              CreateHistory, False, False, sFileName, lPreview)
                                Else
                                    Email.SendEmailviaOutLook(CurrentContact,
                                                              IIf(sMessageBody <> String.Empty, sMessageBody, String.Empty),
                                                              Gallanex.Common.Utilities.Computer.JustFileNameNoExt(myAttachment.DisplayName),
                                                              CreateHistory, False, False, myAttachment.FileName, lPreview)
                                End If

                            Case GallanexEnumorators.DocumentAction.EmailAttachments

                                ' Images are gathered from a "_files" folder named after the
                                ' display name, next to the output file; for "C:\Temp\Letter.htm"
                                ' that is "C:\Temp\Letter_files\". If that folder does not exist,
                                ' the list stays a one-element array holding Nothing.
                                Dim sSourceAttachments As String = System.IO.Directory.GetParent(sFileName).FullName & "\" & System.IO.Path.GetFileNameWithoutExtension(myAttachment.DisplayName) & "_files\"

                                Dim otherAttachments(0) As String
                                If System.IO.Directory.Exists(sSourceAttachments) Then
                                    Dim sfilesPNG As String() = System.IO.Directory.GetFiles(sSourceAttachments, "*.png")
                                    Dim sfilesJPG As String() = System.IO.Directory.GetFiles(sSourceAttachments, "*.jpg")
                                    Dim sfilesGIF As String() = System.IO.Directory.GetFiles(sSourceAttachments, "*.gif")
                                    Dim sfilesBMP As String() = System.IO.Directory.GetFiles(sSourceAttachments, "*.bmp")
                                    Dim sfilesTIF As String() = System.IO.Directory.GetFiles(sSourceAttachments, "*.tif")

                                    Dim iCount As Integer = 0
                                    iCount = sfilesPNG.Length
                                    iCount += sfilesJPG.Length
                                    iCount += sfilesGIF.Length
                                    iCount += sfilesBMP.Length
                                    iCount += sfilesTIF.Length

                                    ' ReDim takes an upper bound, hence the total minus one. For
                                    ' example, 2 PNG and 1 JPG give iCount 2 and slots 0 to 2.
                                    ' With no images iCount is -1, and ReDim produces an empty
                                    ' array.
                                    iCount -= 1
                                    ReDim otherAttachments(iCount)


                                    Dim iIndex As Integer = 0
                                    ' Files are added by type in the order PNG, JPG, GIF, BMP,
                                    ' TIF, and within each type in the order Directory.GetFiles
                                    ' returns them.
                                    For Each sFile As String In sfilesPNG
                                        otherAttachments(iIndex) = sFile
                                        iIndex += 1
                                    Next
                                    For Each sFile As String In sfilesJPG
                                        otherAttachments(iIndex) = sFile
                                        iIndex += 1
                                    Next
                                    For Each sFile As String In sfilesGIF
                                        otherAttachments(iIndex) = sFile
                                        iIndex += 1
                                    Next
                                    For Each sFile As String In sfilesBMP
                                        otherAttachments(iIndex) = sFile
                                        iIndex += 1
                                    Next
                                    For Each sFile As String In sfilesTIF
                                        otherAttachments(iIndex) = sFile
                                        iIndex += 1
                                    Next

                                End If

                                ' With an entity, its contacts are also passed to the send call
                                ' alongside the current contact. In both branches the body is the
                                ' attachment's own content, no main file is attached, and the
                                ' collected images go as extra attachments.
                                If Entity IsNot Nothing Then
                                    Dim sMessageBody As String = String.Empty
                                    sMessageBody = myMergeDocuments.GetMessageBody(myAttachment.FileName, PreferencesPrint)
                                    Email.SendEmailviaOutLook(CurrentContact,
                                                              Entity.GetContacts(Nothing),
                                                              sMessageBody,
                                                              Gallanex.Common.Utilities.Computer.JustFileNameNoExt(myAttachment.DisplayName),
                                                              CreateHistory, False, False, String.Empty, lPreview, otherAttachments)
                                Else
                                    Dim sMessageBody As String = String.Empty
                                    sMessageBody = myMergeDocuments.GetMessageBody(myAttachment.FileName, PreferencesPrint)
                                    Email.SendEmailviaOutLook(CurrentContact,
                                                              sMessageBody,
                                                              Gallanex.Common.Utilities.Computer.JustFileNameNoExt(myAttachment.DisplayName),
                                                              CreateHistory, False, False, String.Empty, lPreview, otherAttachments)
                                End If
                            ' Same hidden shell print as in the opportunity workflow, started on
                            ' the stored attachment file.
                            Case GallanexEnumorators.DocumentAction.Print
                                Dim myStartPrinter As New ProcessStartInfo
                                myStartPrinter.Verb = "print"
                                myStartPrinter.WindowStyle = ProcessWindowStyle.Hidden
                                myStartPrinter.FileName = myAttachment.FileName
                                myStartPrinter.UseShellExecute = True
                                System.Diagnostics.Process.Start(myStartPrinter)

                            Case GallanexEnumorators.DocumentAction.Fax
                                ' With no current contact there is no fax number. An empty fax
                                ' number skips faxing without a message.
                                Dim sFaxNumber As String = If(CurrentContact Is Nothing, String.Empty, CStr(CurrentContact.Fields("TBL_CONTACT.FAX_PHONE", True)))
                                Dim sContactName As String = If(CurrentContact Is Nothing, String.Empty, CStr(CurrentContact.Fields("TBL_CONTACT.FULLNAME", True)))

                                If sFaxNumber <> "" Then
                                    Try
                                        Dim lContinue As Boolean = True
                                        Dim objFaxEntity
                                        ' Same late-bound fax sequence as in the opportunity
                                        ' workflow. Here errors appear in a stop-icon message box
                                        ' titled "Impact".
                                        objFaxEntity = CreateObject("Faxserver.FaxServer")
                                        objFaxEntity.Connect(System.Environment.MachineName)
                                        With objFaxEntity.CreateDocument(myAttachment.FileName)
                                            .FaxNumber = sFaxNumber
                                            .RecipientName = sContactName
                                            .DisplayName = myAttachment.DisplayName
                                            Dim iJunk As Integer = .Send
                                        End With
                                        objFaxEntity.Disconnect()
                                        objFaxEntity = Nothing

                                        Threading.Thread.Sleep(1000)
                                    Catch ex As Exception
                                        MessageBox.Show(ex.Message, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Stop, MessageBoxDefaultButton.Button1)
                                    End Try
                                End If
                        End Select
                    End If 'Attachment
                Else
                    ' Without Attach, only the Open action does anything, and the file stays where
                    ' the merge or report wrote it.
                    If DocumentAction = GallanexEnumorators.DocumentAction.Open Then
                        If IO.File.Exists(sFileName) Then
                            myMergeDocuments.DocumentOpen(HostApplication, sFileName, CurrentContact, PreferencesPrint)
                        End If
                    End If

                End If

                ' History errors are caught and logged here, so they never reach the outer catch.
                ' History is written only when there is a current contact, and it is linked to
                ' that contact alone.
                If CreateHistory Then
                    Try
                        Dim sHistoryDescription As String = String.Empty

                        If Attach Then
                            sHistoryDescription = "Document attached: '" & sFileName.Substring(sFileName.LastIndexOf("\") + 1) & "'"
                        Else
                            sHistoryDescription = "Document created: '" & sFileName.Substring(sFileName.LastIndexOf("\") + 1) & "'"
                        End If

                        Dim sHistoryNotes As String = String.Empty
                        If Attach Then
                            ' The attached and unattached notes differ only in their closing
                            ' wording, and both name the template by its bare file name.
                            sHistoryNotes = "A document from template '" & Template.Substring((Template.LastIndexOf("\") + 1)) & "' was created and attached to the documents tab."
                        Else
                            sHistoryNotes = "A document from template '" & Template.Substring((Template.LastIndexOf("\") + 1)) & "' was created but was NOT attached."
                        End If

                        If CurrentContact IsNot Nothing Then

                            Dim cHistory As Act.Framework.Histories.History = HostFramework.Histories.CreateHistory(CurrentContact,
                                                                                System.Guid.Empty,
                                                                                HostFramework.Histories.GetHistoryType("Attachment"),
                                                                                False,
                                                                                System.DateTime.Now,
                                                                                System.DateTime.Now,
                                                                                sHistoryDescription,
                                                                                sHistoryNotes)

                            cHistory.Update() 'this updates the History table
                        End If

                    Catch ex As Exception
                        LogError.Write(ex, "EntityCreateFromTemplate CreateHistory=TRUE")
                    End Try
                End If   ''end History

            End If   ' file exists

            ' Cleanup on the normal path; the catch repeats it for failures that happen after
            ' construction.
            myMergeDocuments.ProgressBarClose()
            myMergeDocuments.Dispose(True)

        Catch ex As Exception
            ' Cleanup errors are logged separately, so they do not replace the original exception
            ' handled below.
            If myMergeDocuments IsNot Nothing Then
                Try
                    myMergeDocuments.ProgressBarClose()
                    myMergeDocuments.Dispose(True)
                Catch exCleanup As Exception
                    LogError.Write(exCleanup, "Document: MergeDocuments cleanup")
                End Try
            End If
            ' Same 30-character RPC test as in the opportunity workflow. The second message box
            ' carries a different number in its text, which separates this path from the other
            ' one.
            If ex.Message.Length > 29 Then
                If ex.Message.Substring(0, 30) = "The RPC server is unavailable." Then
                    LogError.Write(ex, "Document: The RPC server is unavailable")
                    MessageBox.Show(ex.Message, "ACT", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    MessageBox.Show("Word was not responding 3. Please try again.", "ACT", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    LogError.Write(ex, "Document: MergeDocuments")
                End If
            Else
                LogError.Write(ex, "Document: MergeDocuments")
            End If
        End Try


    End Sub

    '07.07.08 added ability for Preferences- print documents file as PDF
    Public Shared Function PDFCreateFromTemplate(ByVal oWord As Object,
                                             ByVal HostApplication As Act.UI.ActApplication,
                                             ByVal HostFramework As ActFramework,
                                             ByVal HostTableName As ACTData.ACTTableName,
                                             ByVal EntityDataRow As DataRow,
                                             ByVal Entity As CustomSubEntityGallanex,
                                             ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex),
                                             ByVal EntityParent As CustomSubEntityGallanex,
                                             ByVal EntityParentManager As CustomSubEntityManager(Of CustomSubEntityGallanex),
                                             ByVal EntityListChild As CustomEntityList(Of CustomSubEntityGallanex),
                                             ByVal EntityListChildManager As CustomSubEntityManager(Of CustomSubEntityGallanex),
                                             ByVal CurrentContact As Contact,
                                             ByVal CurrentCompany As Company,
                                             ByVal CurrentGroup As Group,
                                             ByVal CurrentOpportunity As Opportunity,
                                             ByVal CurrentActivity As Activity,
                                             ByVal Template As String,
                                             ByVal PreferencesPrint As PreferencesDataSet,
                                             ByVal lMergeFields As Boolean,
                                             ByVal currentRecordOnly As Boolean) As String


        ' Produces a PDF for the given records under a random name in the temp folder and returns
        ' its path. .REPX templates run as a report; other templates are merged with a .PDF
        ' extension and AutoExpandWordTable set to True. Unlike the other workflows, exceptions
        ' are rethrown to the caller instead of being logged.
        Try
            Dim sFileName As String = String.Empty


            If Template.ToUpper.EndsWith(".REPX") Then

                Dim prvCurrentTargetTableName As Gallanex.Common.Classes.ACTData.ACTTableName = CType(-1, Gallanex.Common.Classes.ACTData.ACTTableName)


                ' Only the detail views and the daily calendar view set a target table here; list
                ' views and all other views keep the -1 value.
                Select Case HostApplication.CurrentViewName
                    Case "Act.UI.IContactDetailView"
                        prvCurrentTargetTableName = Gallanex.Common.Classes.ACTData.ACTTableName.TBL_CONTACT
                    Case "Act.UI.ICompanyDetailView"
                        prvCurrentTargetTableName = Gallanex.Common.Classes.ACTData.ACTTableName.TBL_COMPANY
                    Case "Act.UI.IGroupDetailView"
                        prvCurrentTargetTableName = Gallanex.Common.Classes.ACTData.ACTTableName.TBL_GROUP
                    Case "Act.UI.IOpportunityDetailView"
                        prvCurrentTargetTableName = Gallanex.Common.Classes.ACTData.ACTTableName.TBL_OPPORTUNITY

                    Case "Act.UI.ICalendarViewDaily"
                        prvCurrentTargetTableName = Gallanex.Common.Classes.ACTData.ACTTableName.TBL_CALENDAR_EVENT
                End Select

                Dim myRunMode As Reports.RunMode = Reports.RunMode.ProcessStart
                Select Case PreferencesPrint.GetValue("Report.RunMode.v12")
                    Case "ProcessAutoRun"
                        myRunMode = Reports.RunMode.ProcessAutoRun
                    Case "InternalRun"
                        myRunMode = Reports.RunMode.InternalRun
                    Case "InternalAutoRun"
                        myRunMode = Reports.RunMode.InternalAutoRun
                    Case "ProcessStart"
                        myRunMode = Reports.RunMode.ProcessStart
                    Case "ProcessStartAdmin"
                        myRunMode = Reports.RunMode.ProcessStartAdmin
                    Case Else
                        myRunMode = Reports.RunMode.ProcessAutoRun
                End Select

                ' This replaces the mode picked from the preference above, so reports in this
                ' function always run in ProcessAutoRun mode.
                myRunMode = Reports.RunMode.ProcessAutoRun

                ' The output name is GetRandomFileName without its extension, so "k3v0qz1d.x4m"
                ' becomes "k3v0qz1d". The document type argument is the fixed value 1.
                sFileName = Reports.Run(HostFramework,
                            HostApplication,
                            Gallanex.Common.Reporting.Data.SecurityRoles.Owner,
                            myRunMode,
                            Template,
                            IO.Path.GetTempPath,
                            IO.Path.GetFileNameWithoutExtension(IO.Path.GetRandomFileName()),
                            1,
                            prvCurrentTargetTableName,
                            CurrentContact,
                            CurrentCompany,
                            CurrentGroup,
                            CurrentOpportunity,
                            CurrentActivity,
                            EntityManager,
                            Entity,
                            currentRecordOnly, False)
            Else

                ' This MergeDocuments is created only for non-report templates and is closed and
                ' disposed right after the merge returns.
                Dim myMergeDocuments As New MergeDocuments(HostApplication,
                                                       HostFramework,
                                                       HostTableName,
                                                         EntityDataRow,
                                                         Entity,
                                                         EntityManager,
                                                       EntityParent,
                                                       EntityParentManager,
                                                         EntityListChild,
                                                         EntityListChildManager,
                                                       CurrentActivity,
                                                       CurrentOpportunity,
                                                       CurrentContact,
                                                       CurrentCompany,
                                                       CurrentGroup,
                                                       PreferencesPrint,
                                                         lMergeFields)

                myMergeDocuments.EmptyReturnString = String.Empty
                ' Calls the longer MergeTemplate overload, asking for .PDF output in the temp
                ' folder under a random name, with two further False arguments.
                sFileName = myMergeDocuments.MergeTemplate(oWord,
                                                           Template,
                                                           IO.Path.GetTempPath,
                                                           IO.Path.GetFileNameWithoutExtension(IO.Path.GetRandomFileName()),
                                                           ".PDF",
                                                           True,
                                                           PreferencesPrint,
                                                           lMergeFields,
                                                           False,
                                                           False)

                myMergeDocuments.ProgressBarClose()
                myMergeDocuments.Dispose(True)
            End If
            ' The path is returned without an existence check, so callers should confirm the file
            ' exists before using it.
            Return sFileName

        Catch ex As Exception
            ' The exception goes back to the caller; nothing is logged in this function.
            Throw ex
        End Try

    End Function

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ''end of entity 
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

    Public Shared Sub ActivityPrint(ByVal cActivity As Activity,
                                    ByVal cContact As Contact,
                                    ByVal sTemplate As String,
                                    ByVal sEmailSubject As String)
        MessageBox.Show("Unsupported feature: ActivityPrint")
    End Sub

    Public Shared Sub ActivityEmail(ByVal cActivity As Activity,
                                    ByVal cContact As Contact,
                                    ByVal sTemplate As String,
                                    ByVal sEmailSubject As String)

    End Sub

    Public Shared Sub ActivityCreateFromTemplate(ByVal HostFramework As ActFramework,
                                                 ByVal HostApplication As Act.UI.ActApplication,
                                                 ByVal cActivity As Activity,
                                                 ByVal cContact As Contact,
                                                 ByVal sTemplate As String,
                                                 ByVal lPreview As Boolean,
                                                 ByVal sNewDocumentName As String,
                                                 ByVal Preferences As PreferencesDataSet,
                                                 ByVal lMergeFields As Boolean)
        ' Forwards with no subject and AutoExpandWordTable False, so the subject later comes from
        ' EmailSubjectLine.
        ActivityCreateFromTemplate(HostApplication, HostFramework, cActivity, cContact, sTemplate, Nothing, lPreview, sNewDocumentName, False, Preferences, lMergeFields)
    End Sub
    Public Shared Sub ActivityCreateFromTemplate(ByVal HostFramework As ActFramework,
                                                 ByVal HostApplication As Act.UI.ActApplication,
                                                 ByVal cActivity As Activity,
                                                 ByVal cContact As Contact,
                                                 ByVal sTemplate As String,
                                                 ByVal lPreview As Boolean,
                                                 ByVal sNewDocumentName As String,
                                                 ByVal AutoExpandWordTable As Boolean,
                                                 ByVal Preferences As PreferencesDataSet,
                                                 ByVal lMergeFields As Boolean)
        ' Forwards with no subject but keeps the caller's AutoExpandWordTable.
        ActivityCreateFromTemplate(HostApplication, HostFramework, cActivity, cContact, sTemplate, Nothing, lPreview, sNewDocumentName, AutoExpandWordTable, Preferences, lMergeFields)
    End Sub
    Public Shared Sub ActivityCreateFromTemplate(ByVal HostFramework As ActFramework,
                                                 ByVal HostApplication As Act.UI.ActApplication,
                                                 ByVal cActivity As Activity,
                                                 ByVal cContact As Contact,
                                                 ByVal sTemplate As String,
                                                 ByVal sEmailSubject As String,
                                                 ByVal lPreview As Boolean,
                                                 ByVal sNewDocumentName As String,
                                                 ByVal Preferences As PreferencesDataSet,
                                                 ByVal lMergeFields As Boolean)
        ' Keeps the caller's subject and sets AutoExpandWordTable to False.
        ActivityCreateFromTemplate(HostApplication, HostFramework, cActivity, cContact, sTemplate, sEmailSubject, lPreview, sNewDocumentName, False, Preferences, lMergeFields)
    End Sub
    ''' <summary>
    ''' Merges an activity template for a contact, reads the merged file back as an HTML message
    ''' body and emails it. When the Act version's major number is above 10, SendEmailviaOutLook
    ''' sends the message without creating history. Otherwise DocumentEmail sends it to
    ''' AttachedContact and creates history when "CreateHistory.Activity" is non-zero. Any error is
    ''' logged as "Print Activity" and nothing is sent.
    ''' </summary>
    Public Shared Sub ActivityCreateFromTemplate(ByVal HostApplication As Act.UI.ActApplication,
                                                 ByVal HostFramework As ActFramework,
                                                 ByVal cActivity As Activity,
                                                 ByVal cContact As Contact,
                                                 ByVal sTemplate As String,
                                                 ByVal sEmailSubject As String,
                                                 ByVal lPreview As Boolean,
                                                 ByVal sNewDocumentName As String,
                                                 ByVal AutoExpandWordTable As Boolean,
                                                 ByVal PreferencesPrint As PreferencesDataSet,
                                                 ByVal lMergeFields As Boolean)
        Try

            Dim myMergeDocuments As New MergeDocuments(HostApplication, HostFramework, cContact, cActivity)

            myMergeDocuments.EmptyReturnString = String.Empty

            ' The merged file keeps the template's own name and extension, so "C:\T\Visit.htm" is
            ' merged as "Visit.htm" with ".HTM" into the temp folder.
            Dim sDisplayName As String = sTemplate.Substring((sTemplate.LastIndexOf("\") + 1))
            Dim sExt As String = sDisplayName.Substring((sDisplayName.LastIndexOf("."))).ToUpper

            Dim sMergedFile As String = myMergeDocuments.MergeTemplate(Nothing, sTemplate, IO.Path.GetTempPath(), sDisplayName, sExt, AutoExpandWordTable, PreferencesPrint, lMergeFields)

            ' The body is read back from the file the merge wrote in the temp folder, so the
            ' template is expected to produce HTML.
            Dim sMessageBody As String = myMergeDocuments.GetMessageBodyFromHTML(sMergedFile, PreferencesPrint)
            ' A return receipt is requested only when "ReturnReceipt.Activity" reads TRUE.
            Dim lReturnReceipt As Boolean = IIf(PreferencesPrint.GetValue("ReturnReceipt.Activity") = "TRUE", True, False)
            ' "CreateHistory.Activity" must hold a number. An empty or non-numeric value makes
            ' CInt throw, which ends the method in the catch before anything is sent.
            Dim ihistoryType As Short = CShort(CInt(PreferencesPrint.GetValue("CreateHistory.Activity")))

            ' Or evaluates both sides, and in VB a Nothing string compares equal to String.Empty,
            ' so an unset subject is always replaced by EmailSubjectLine.
            If sEmailSubject Is Nothing Or sEmailSubject = String.Empty Then sEmailSubject = myMergeDocuments.EmailSubjectLine(PreferencesPrint)

            Dim myAssemblyInfo As New Gallanex.Common.DocEngine.AssemblyInfo()
            If myAssemblyInfo.ACTVersion.Major > 10 Then
                Email.SendEmailviaOutLook(cContact, sMessageBody, sEmailSubject, False, lReturnReceipt, False, Nothing, lPreview)
            Else
                'to insure user is ACTv11 because documentEmail is not avail in Act12 API
                myMergeDocuments.DocumentEmail(HostApplication, myMergeDocuments.AttachedContact, sMessageBody, sEmailSubject, ihistoryType <> 0, lReturnReceipt, Nothing, lPreview)
            End If

            ' The progress bar is closed and the instance disposed only after the send call has
            ' returned.
            myMergeDocuments.ProgressBarClose()
            myMergeDocuments.Dispose(True)


        Catch ex As Exception
            LogError.Write(ex, "Print Activity")
        End Try
    End Sub

    Public Shared Sub ActivityPrintFromTemplate(ByVal HostFramework As ActFramework,
                                                 ByVal HostApplication As Act.UI.ActApplication,
                                                 ByVal cActivity As Activity,
                                                 ByVal cContact As Contact,
                                                 ByVal sTemplate As String,
                                                 ByVal sEmailSubject As String,
                                                 ByVal lPreview As Boolean,
                                                 ByVal Preferences As PreferencesDataSet,
                                                 ByVal lMergeFields As Boolean)
        ' Forwards with AutoExpandWordTable set to False.
        ActivityPrintFromTemplate(HostApplication, HostFramework, cActivity, cContact, sTemplate, sEmailSubject, lPreview, False, Preferences, lMergeFields)
    End Sub
    ''' <summary>
    ''' Same merge-and-send sequence as ActivityCreateFromTemplate, except that an empty
    ''' sEmailSubject is passed through unchanged instead of being replaced with EmailSubjectLine.
    ''' </summary>
    Public Shared Sub ActivityPrintFromTemplate(ByVal HostApplication As Act.UI.ActApplication,
                                                 ByVal HostFramework As ActFramework,
                                                 ByVal cActivity As Activity,
                                                 ByVal cContact As Contact,
                                                 ByVal sTemplate As String,
                                                 ByVal sEmailSubject As String,
                                                 ByVal lPreview As Boolean,
                                                 ByVal AutoExpandWordTable As Boolean,
                                                 ByVal PreferencesPrint As PreferencesDataSet,
                                                 ByVal lMergeFields As Boolean)
        Try

            Dim myMergeDocuments As New MergeDocuments(HostApplication, HostFramework, cContact, cActivity)

            myMergeDocuments.EmptyReturnString = String.Empty

            Dim sDisplayName As String = sTemplate.Substring((sTemplate.LastIndexOf("\") + 1))
            Dim sExt As String = sDisplayName.Substring((sDisplayName.LastIndexOf("."))).ToUpper

            Dim sMergedFile As String = myMergeDocuments.MergeTemplate(Nothing, sTemplate, IO.Path.GetTempPath(), sDisplayName, sExt, AutoExpandWordTable, PreferencesPrint, lMergeFields)

            ' The body is read back from the merged file, so the template is expected to produce
            ' HTML, as in the create workflow.
            Dim sMessageBody As String = myMergeDocuments.GetMessageBodyFromHTML(sMergedFile, PreferencesPrint)
            Dim lReturnReceipt As Boolean = IIf(PreferencesPrint.GetValue("ReturnReceipt.Activity") = "TRUE", True, False)
            ' A non-numeric "CreateHistory.Activity" value throws here as well, and the catch logs
            ' it before anything is sent.
            Dim iHistoryType As Short = CShort(CInt(PreferencesPrint.GetValue("CreateHistory.Activity")))


            Dim myAssemblyInfo As New AssemblyInfo()
            If myAssemblyInfo.ACTVersion.Major > 10 Then
                Email.SendEmailviaOutLook(cContact, sMessageBody, sEmailSubject, False, lReturnReceipt, False, Nothing, lPreview)

            Else
                'to insure user is ACTv11 because documentEmail is not avail in Act12 API
                myMergeDocuments.DocumentEmail(HostApplication, myMergeDocuments.AttachedContact, sMessageBody, sEmailSubject, iHistoryType <> 0, lReturnReceipt, Nothing, lPreview)
            End If

            myMergeDocuments.ProgressBarClose()
            myMergeDocuments.Dispose(True)


        Catch ex As Exception
            LogError.Write(ex, "Print Activity")

        End Try
    End Sub

End Class
