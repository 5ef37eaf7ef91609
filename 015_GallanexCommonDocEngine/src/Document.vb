' Builds documents by merging templates with Act records, then acts on each result by converting
' it, attaching it, opening it, emailing, printing or faxing it, and recording a history. Each
' template method creates its own MergeDocuments object and picks an output extension from the
' template extension and the before-action code. It then has MergeTemplate write the merged file
' into the temp folder and branches on the after-action code. On the normal path it calls
' ProgressBarClose and then Dispose(True). Short overloads only reorder or default their arguments
' and forward to a full overload, and failures are logged through LogError rather than raised to
' the caller.
Imports Gallanex.Common.Classes
Imports Act.Common.WordTools
Imports System.Drawing.Printing

Imports TXTextControl
Imports System.IO
Imports System.Runtime.InteropServices

''' <summary>
''' Holds only Shared methods and no fields, so no state is kept between calls; each call builds and
''' releases its own merge object.
''' </summary>
Public Class Document
#Region " Class Constructors "


#End Region

#Region " Class Methods  "
    ''' <summary>
    ''' ContactMergeUsingBrackets
    ''' </summary>
    ''' <param name="HostApplication">Application object of Host Application.</param>
    ''' <param name="sRawTextString"></param>
    ''' <param name="LeftBracket"></param>
    ''' <param name="RightBracket"></param>
    ''' <param name="cContact"></param>
    ''' <param name="PreferencesPrint"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ContactMergeUsingBrackets(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal sRawTextString As String, ByVal LeftBracket As String, ByVal RightBracket As String, ByVal cContact As Act.Framework.Contacts.Contact, ByVal PreferencesPrint As PreferencesDataSet) As String

        ' A new merge object is built on every call for the given contact; the same contact is
        ' passed again to the merge call below.
        Dim MergeDoc As New Gallanex.Common.DocEngine.MergeDocuments(HostApplication, HostFramework, cContact)

        ' The result is whatever MergeStringUsingBrackets returns for the raw text and the two
        ' bracket markers; no file is written here.
        Return MergeDoc.MergeStringUsingBrackets(sRawTextString, LeftBracket, RightBracket, cContact, PreferencesPrint)

    End Function
    ''' <summary>
    ''' Converts an RTF file to PDF and returns outFile only when the converter reports 0 and the
    ''' file then exists; every other path, including a caught exception, falls through and returns
    ''' Nothing, which callers test to abandon the attach.
    ''' </summary>
    Public Shared Function ConvertToPDF(ByVal inFile As String, ByVal outFile As String) As String

        Try
            ' A fresh converter is created per call, and SetSerial is called on it before any
            ' conversion is attempted.
            Dim C As New SautinSoft.PdfMetamorphosis
            'Create PdfMetamorphosis instance and set a serial number
            C.SetSerial("YOUR-SERIAL-NUMBER")

            'Convert RTF to PDF
                If IO.File.Exists(outFile) Then
                    ' Removes any earlier output first, so the existence test after a 0 result can
                    ' only see a file written by this conversion.
                    IO.File.Delete(outFile)
                End If

                ' If the file is still there after the delete, the problem is logged but the
                ' conversion is still attempted.
                If IO.File.Exists(outFile) Then
                    Gallanex.Common.Utilities.LogError.Write(New System.Exception("Create PDF error: "), "File exists: " & outFile & "'")
                End If

                ' Result codes handled here: 0 means converted, 1 means the RTF could not be
                ' opened, 2 means the PDF could not be created, and any other value is reported
                ' from ErrorTrace.
                Select Case C.RtfToPdfConvertFile(inFile, outFile)
                    Case 0
                        ' A 0 result alone is not trusted; the path is returned only if the PDF is
                        ' actually on disk, otherwise the case is logged and Nothing is returned.
                        If IO.File.Exists(outFile) Then
                            Return outFile
                        Else
                            Gallanex.Common.Utilities.LogError.Write(New System.Exception("ConvertToPDF"), "ConvertToPDF: In File='" & inFile & "' Out File ='" & outFile & "'")
                        End If
                    Case 1
                        Gallanex.Common.Utilities.LogError.Write(New System.Exception("ConvertToPDF: Cannot open RTF file"), "Can't open RTF file: " & inFile)
                    Case 2
                        Gallanex.Common.Utilities.LogError.Write(New System.Exception("ConvertToPDF: Cannot create PDF file"), "Can't create PDF file: " & outFile)
                    Case Else
                        ' ErrorTrace may be Nothing for an unknown code, in which case a generic
                        ' message naming the input file is logged instead of a stack trace.
                        If Not (C.ErrorTrace Is Nothing) Then
                            Dim msg As String = C.ErrorTrace.Message
                            Gallanex.Common.Utilities.LogError.Write(New System.Exception("ConvertToPDF: " & msg), C.ErrorTrace.StackTrace)
                        Else
                            Gallanex.Common.Utilities.LogError.Write(New System.Exception("ConvertToPDF: error converting to PDF."), "not enough memory (error converting): " & inFile)
                        End If
                End Select

        Catch ex As Exception
            'Add error log
            Gallanex.Common.Utilities.LogError.Write(ex, "ConvertToPDF: In File='" & inFile & "' Out File ='" & outFile & "'")
        End Try

    End Function

    ''' <summary>
    ''' OpportunityPrint
    ''' </summary>
    ''' <param name="HostApplication">Application object of Host Application.</param>
    ''' <param name="cOpportunity"></param>
    ''' <param name="sDocumentName"></param>
    ''' <param name="PreferencesEntity"></param>
    ''' <param name="PreferencesPrint"></param>
    ''' <remarks></remarks>
    Public Shared Sub OpportunityPrint(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal cOpportunity As Act.Framework.Opportunities.Opportunity, ByVal sDocumentName As String, ByVal PreferencesEntity As Object, ByVal PreferencesPrint As PreferencesDataSet)

        Try

            Dim blnSuccess As Boolean = True

            ' PreferencesEntity is typed Object, so GetValue is late bound, and the switch counts
            ' as on only for the exact upper-case string "TRUE".
            If PreferencesEntity.GetValue("SeriesSwitch.Documents") = "TRUE" Then
                ' The dialog supplies the next series number, which replaces sDocumentName before
                ' anything is stored or printed.
                Dim oFrmNextNumber As New Gallanex.Common.Views.frmNextNumber(HostApplication, HostFramework, cOpportunity, PreferencesEntity)

                ' If the user cancels the number dialog, no number is stored and no print dialog
                ' opens.
                If oFrmNextNumber.ShowDialog = DialogResult.OK Then
                    'increment the next number and save it the Entity.
                    sDocumentName = oFrmNextNumber.SelectedNumber
                    Dim m_MutableEntityFieldDescriptor As Act.Framework.MutableEntities.MutableEntityFieldDescriptor = Nothing
                    ' The field that receives the number is named by the
                    ' "SeriesSwitch.Documents.IncrementField" preference; if no descriptor is
                    ' found, the number is not stored but printing still goes ahead.
                    m_MutableEntityFieldDescriptor = Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, PreferencesEntity.GetValue("SeriesSwitch.Documents.IncrementField"))
                    If Not m_MutableEntityFieldDescriptor Is Nothing Then
                        ' A failure while writing or saving the number is logged and does not stop
                        ' the print dialog below.
                        Try
                            m_MutableEntityFieldDescriptor.SetValue(cOpportunity, sDocumentName)
                            cOpportunity.Update()
                        Catch ex1 As Exception
                            Gallanex.Common.Utilities.LogError.Write(ex1, "MergeDocument:StamppedFieldDescriptor")
                        End Try
                    End If

                    ' The print dialog gets the selected number as the document name.
                    Dim oFrmDialogPrint As New frmDialogPrintv12(HostFramework, HostApplication, cOpportunity, sDocumentName, PreferencesPrint, PreferencesEntity)
                    oFrmDialogPrint.ShowDialog()
                Else
                    blnSuccess = False

                End If
            Else

                ' Saves the opportunity held in the application state, not the cOpportunity
                ' argument, before the print dialog opens with the unchanged document name.
                HostApplication.ApplicationState.CurrentOpportunity.Update()
                Dim oFrmDialogPrint As New frmDialogPrintv12(HostFramework, HostApplication, cOpportunity, sDocumentName, PreferencesPrint, PreferencesEntity)
                oFrmDialogPrint.ShowDialog()

            End If
        Catch ex As Exception
            ' Exceptions from the dialogs or the save are logged and not rethrown, so the caller
            ' cannot tell whether printing happened.
            Gallanex.Common.Utilities.LogError.Write(ex, "OpportunityPrint")
        End Try

    End Sub
    ''' <summary>
    ''' OpportunityEmail
    ''' </summary>
    ''' <param name="cOpportunity"></param>
    ''' <param name="sDocumentName"></param>
    ''' <remarks></remarks>
    Public Shared Sub OpportunityEmail(ByVal cOpportunity As Act.Framework.Opportunities.Opportunity, ByVal sDocumentName As String)

        Try

            MessageBox.Show("Unsupported feature: OpportunityEmail")

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "OpportunityEmail")
        End Try

    End Sub
    ''' <summary>
    ''' OpportunityCreateFromTemplate
    ''' </summary>
    ''' <param name="HostApplication">Application object of Host Application.</param>
    ''' <param name="cOpportunity"></param>
    ''' <param name="sTemplate"></param>
    ''' <param name="sNewDocumentName"></param>
    ''' <param name="lCreateHistory"></param>
    ''' <param name="lAttach"></param>
    ''' <param name="intBeforeAction"></param>
    ''' <param name="intAfterAction"></param>
    ''' <param name="Preferences"></param>
    ''' <remarks></remarks>
    Public Shared Sub OpportunityCreateFromTemplate(ByVal HostFramework As Act.Framework.ActFramework, ByVal HostApplication As Act.UI.ActApplication, ByVal cOpportunity As Act.Framework.Opportunities.Opportunity, ByVal cContact As Act.Framework.Contacts.Contact, ByVal sTemplate As String, ByVal sNewDocumentName As String, ByVal lCreateHistory As Boolean, ByVal lAttach As Boolean, ByVal intBeforeAction As Integer, ByVal intAfterAction As Integer, ByVal Preferences As PreferencesDataSet)

        ' Forwards with AutoExpandWordTable set to False. The two overloads also differ in the
        ' order of the framework and application parameters, so swapping those arguments selects
        ' the other overload.
        Call OpportunityCreateFromTemplate(HostApplication, HostFramework, cOpportunity, cContact, sTemplate, sNewDocumentName, lCreateHistory, lAttach, intBeforeAction, intAfterAction, False, Preferences)

    End Sub

    ''' <summary>
    ''' OpportunityCreateFromTemplate
    ''' </summary>
    ''' <param name="HostApplication">Application object of Host Application.</param>
    ''' <param name="cOpportunity"></param>
    ''' <param name="sTemplate"></param>
    ''' <param name="sNewDocumentName"></param>
    ''' <param name="lCreateHistory"></param>
    ''' <param name="lAttach"></param>
    ''' <param name="intBeforeAction"></param>
    ''' <param name="intAfterAction"></param>
    ''' <param name="AutoExpandWordTable"></param>
    ''' <param name="PreferencesPrint"></param>
    ''' <remarks></remarks>
    Public Shared Sub OpportunityCreateFromTemplate(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal cOpportunity As Act.Framework.Opportunities.Opportunity, ByVal cContact As Act.Framework.Contacts.Contact, ByVal sTemplate As String, ByVal sNewDocumentName As String, ByVal lCreateHistory As Boolean, ByVal lAttach As Boolean, ByVal intBeforeAction As Integer, ByVal intAfterAction As Integer, ByVal AutoExpandWordTable As Boolean, ByVal PreferencesPrint As PreferencesDataSet)

        Try

            ' The merge object gets both the contact and the opportunity, so the template can draw
            ' fields from either record.
            Dim MergeDoc As New Gallanex.Common.DocEngine.MergeDocuments(HostApplication, HostFramework, cContact, cOpportunity)

            'this takes time so default is NO
            MergeDoc.EmptyReturnString = String.Empty

            'create file name
            Dim sFile As String
            Dim sExt As String
            Dim sFileName As String

            sFileName = sTemplate.Substring(sTemplate.LastIndexOf("\") + 1)
            ' The extension is taken from the last dot in the whole path and upper-cased, for
            ' example "C:\Tpl\Quote.adt" gives ".ADT". A path with no dot makes Substring(-1)
            ' throw, which ends in the outer Catch.
            sExt = sTemplate.Substring(sTemplate.ToString.LastIndexOf(".")).ToUpper


            ' The template type maps to an output type: .TPL becomes .WPA and .ADT becomes .DOC,
            ' while any other extension is kept as it is.
            If sExt = ".TPL" Then
                'from System.IO.File path. we are default to Act Write
                sExt = ".WPA"
            ElseIf sExt = ".ADT" Then
                'ACT for Windows 12
                sExt = ".DOC"
            Else
                'for Word, Excel etc...
            End If

            ' When attaching, the before-action code overrides the extension: 0 keeps it, 1 and 3
            ' give RTF, 2 gives DOC, 4 gives HTM and 5 gives PDF. Any code outside 0 to 5 keeps
            ' the extension, and without attaching the code is ignored here.
            If lAttach Then
                Select Case intBeforeAction
                    Case 0 'Attach Only
                    Case 1 'Attach PDF
                        sExt = ".RTF"
                    Case 2 'Attach MSWord
                        sExt = ".DOC"
                    Case 3 'Attach RTF
                        sExt = ".RTF"
                    Case 4 'Attach HTML
                        sExt = ".HTM"
                    Case 5 'Attach PDF
                        sExt = ".PDF"

                End Select
            End If


            sFile = String.Empty

            'added 05/05/2007 for issue #30585 Merge Doc from Contact tab fails
            sFile = MergeDoc.MergeTemplate(sTemplate, IO.Path.GetTempPath, sNewDocumentName, sExt, AutoExpandWordTable, PreferencesPrint)

            ' Everything below depends on MergeTemplate having produced a file; if it did not, no
            ' attach, open or history happens, and the method only closes the progress bar and
            ' disposes.
            If File.Exists(sFile) Then
                'Only DOC and RTF need convert too PDF.
                If lAttach Then
                    ' Only code 1 converts, turning the RTF just merged into "<temp>\<new
                    ' name>.PDF"; code 5 already asked the merge for PDF directly.
                    If intBeforeAction = 1 Then
                        sFile = ConvertToPDF(sFile, (IO.Path.GetTempPath() & sNewDocumentName & ".PDF"))

                        ' A failed conversion returns Nothing, so the merge object is cleaned up
                        ' and the method exits before attaching or writing any history.
                        If sFile Is Nothing Then
                            MergeDoc.ProgressBarClose()
                            MergeDoc.Dispose(True)
                            Exit Sub
                        End If
                    End If
                    ' Attaches the file to every contact, group and company linked to the
                    ' opportunity as well as to the opportunity itself, using the file-name part
                    ' of the path as the display name.
                    Dim oAttachNew As Act.Framework.SupplementalFiles.Attachment = MergeDoc.DocumentAttach(cOpportunity.GetContacts(Nothing), cOpportunity.GetGroups(Nothing), cOpportunity.GetCompanies(Nothing), cOpportunity, sFile, sFile.Substring(sFile.LastIndexOf("\") + 1))
                    If Not oAttachNew Is Nothing Then
                        ' After-action codes: 0 confirms, 1 opens for editing, 2 emails with the
                        ' file attached, 3 sends the file content as the message body, 4 prints,
                        ' and 5 faxes; any other value does nothing further.
                        Select Case intAfterAction
                            Case 0 'Do nothing

                                MessageBox.Show("Document was attached : " & oAttachNew.DisplayName, AssemblyInfo.Product, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Case 1 'Edit Document

                                ' Opens the attachment's stored file name rather than the temp
                                ' file just merged.
                                MergeDocuments.DocumentOpen(HostApplication, oAttachNew.FileName, cContact, PreferencesPrint)

                            Case 2 'Send Email

                                Dim sBody As String = String.Empty
                                ' A body is built only when the "Email.Template" preference names
                                ' an existing file; otherwise the email goes out with an empty
                                ' body.
                                If Not PreferencesPrint.GetValue("Email.Template") = "" Then
                                    'if a tempate was specified then we want to merge the temaplte and keep the orinal subject line.

                                    If File.Exists(PreferencesPrint.GetValue("Email.Template")) Then
                                        Dim xTemplate As String = PreferencesPrint.GetValue("Email.Template")
                                        Dim sFileBodyName As String = xTemplate.Substring(xTemplate.LastIndexOf("\") + 1)
                                        ' Both of these throw when the email template name has no
                                        ' dot, which sends control to the outer Catch before any
                                        ' email is sent.
                                        Dim sEBodyName As String = sFileBodyName.Substring(0, sFileBodyName.LastIndexOf("."))
                                        Dim sEBodyExt As String = sFileBodyName.Substring(sFileBodyName.LastIndexOf("."))
                                        'Let's merge the template into a html file using html page, independant of the Act Version
                                        MergeDoc.MergeTemplate(xTemplate, IO.Path.GetTempPath, sFileBodyName, ".HTM", AutoExpandWordTable, PreferencesPrint)
                                        'now let's get the message body to a string variable
                                        sBody = MergeDoc.GetMessageBody(IO.Path.GetTempPath & sFileBodyName & ".HTM", PreferencesPrint)

                                    End If
                                End If


                                ' The subject is MergeDoc(PreferencesPrint) when that is not
                                ' empty, otherwise the attachment's display name. IIf evaluates
                                ' both branches, so that default member is evaluated twice.
                                Email.SendEmailviaOutLook(cContact, (IIf(Not (sBody = String.Empty), sBody, String.Empty)), (IIf(Not MergeDoc(PreferencesPrint) = String.Empty, MergeDoc(PreferencesPrint), oAttachNew.DisplayName)), lCreateHistory, False, False, oAttachNew.FileName, True)
                            Case 3 'Send to Clipboard
                                Dim sBody As String = String.Empty
                                ' The body comes from the attached file itself, and no file path
                                ' is passed to the email helper here.
                                sBody = MergeDoc.GetMessageBody(oAttachNew.FileName, PreferencesPrint)
                                ' The subject falls back to the display name cut at its first dot,
                                ' so "Quote.v2.doc" becomes "Quote", or to the whole name when it
                                ' has no dot.
                                Email.SendEmailviaOutLook(cContact, sBody, (IIf(Not MergeDoc(PreferencesPrint) = String.Empty, MergeDoc(PreferencesPrint), (IIf(Not oAttachNew.DisplayName.IndexOf(".") = -1, oAttachNew.DisplayName.ToString.Substring(0, oAttachNew.DisplayName.IndexOf(".")), oAttachNew.DisplayName)))), lCreateHistory, False, False, String.Empty, True)
                                'paste clipboard into new email
                            Case 4 'Print Document

                                ' Printing goes through the shell "print" verb of the file's
                                ' associated program with a hidden window, so the file type must
                                ' have a print handler; the process is started but not waited on.
                                Dim psi As ProcessStartInfo = New ProcessStartInfo()
                                psi.Verb = "print"
                                psi.WindowStyle = ProcessWindowStyle.Hidden
                                psi.FileName = oAttachNew.FileName
                                psi.UseShellExecute = True
                                Process.Start(psi)


                            Case 5 'Fax Document
                                ' Both fields are read straight from cContact, so a contact must
                                ' be supplied when the after-action is 5; an empty fax number
                                ' skips faxing silently.
                                Dim sFaxPhone As String = CStr(cContact.Fields("TBL_CONTACT.FAX_PHONE", True))
                                Dim sFullName As String = CStr(cContact.Fields("TBL_CONTACT.FULLNAME", True))
                                If Not (sFaxPhone = "") Then
                                    Try
                                        Dim bError As Boolean = True

                                        If bError Then
                                            ' The fax server is late bound through COM and
                                            ' connected on the local machine; the document is
                                            ' built from the attachment, addressed, and sent.
                                            Dim m_Fax As Object = CreateObject("Faxserver.FaxServer")
                                            m_Fax.Connect(System.Environment.MachineName)
                                            Dim m_Doc As Object = m_Fax.CreateDocument(oAttachNew.FileName)
                                            m_Doc.FaxNumber = sFaxPhone
                                            m_Doc.RecipientName = sFullName
                                            m_Doc.DisplayName = oAttachNew.DisplayName
                                            ' The send result is kept in a local variable but is
                                            ' not examined.
                                            Dim m_Result As Integer = m_Doc.Send
                                            m_Doc = Nothing
                                            m_Fax.Disconnect()
                                            m_Fax = Nothing
                                            ' Blocks the calling thread for two seconds after
                                            ' disconnecting.
                                            System.Threading.Thread.Sleep(2000)
                                        Else

                                        End If

                                    Catch ex As Exception
                                        ' Fax errors are shown to the user rather than logged, and
                                        ' they do not stop the history step below.
                                        MessageBox.Show(ex.Message)
                                    End Try
                                End If


                        End Select
                    End If
                Else
                    ' Without attaching, the merged temp file is opened for editing instead.
                    If File.Exists(sFile) Then
                        MergeDocuments.DocumentOpen(HostApplication, sFile, cContact, PreferencesPrint)
                    End If
                End If

                ' History text uses only the file-name parts of the output and the template, and
                ' the history type is "Attachment" whether or not the file was attached.
                If lCreateHistory Then

                    Dim sHistoryDetails As String = String.Empty
                    Dim sHistorySummary As String = String.Empty
                    If lAttach Then
                        sHistoryDetails = "Document attached: '" & (sFile.Substring(sFile.LastIndexOf("\") + 1)) & "'"
                    Else

                        sHistoryDetails = "Document created: '" & (sFile.Substring(sFile.LastIndexOf("\") + 1)) & "'"

                    End If
                    If lAttach Then
                        sHistorySummary = ("A document from template '" & (sTemplate.Substring(sTemplate.LastIndexOf("\") + 1)) & "' was created and attached.")
                    Else

                        sHistorySummary = ("A document from template '" & (sTemplate.Substring(sTemplate.LastIndexOf("\") + 1)) & "' was created but was NOT attached.")

                    End If

                    ' The history is linked to the opportunity only when the current view is an
                    ' opportunity detail or list view; from any other view it is linked to the
                    ' contact alone.
                    Dim sViewName As String = HostApplication.CurrentViewName
                    Select Case sViewName
                        Case "Act.UI.IOpportunityDetailView", "Act.UI.IOpportunityView"
                            Dim oHistory As Act.Framework.Histories.History = HostFramework.Histories.CreateHistory(cContact, cOpportunity, Guid.Empty, HostFramework.Histories.GetHistoryType("Attachment"), False, System.DateTime.Now, System.DateTime.Now, sHistoryDetails, sHistorySummary)
                            oHistory.Update()
                        Case Else
                            Dim oHistory As Act.Framework.Histories.History = HostFramework.Histories.CreateHistory(cContact, Guid.Empty, HostFramework.Histories.GetHistoryType("Attachment"), False, System.DateTime.Now, System.DateTime.Now, sHistoryDetails, sHistorySummary)
                            oHistory.Update()
                    End Select
                End If
            End If

            ' Closes the progress display before disposing the merge object; this is reached only
            ' when no exception was thrown.
            MergeDoc.ProgressBarClose()
            MergeDoc.Dispose(True)
        Catch ex As Exception

            ' "The RPC server is unavailable." is exactly 30 characters, so the length test guards
            ' Substring(0, 30). A message that starts with this text gets a retry prompt, and
            ' every other exception is logged.
            If ex.Message.Length > 29 Then
                If ex.Message.Substring(0, 30) = "The RPC server is unavailable." Then
                    MessageBox.Show("Word was not responding. Please try again.", "ACT", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    Gallanex.Common.Utilities.LogError.Write(ex, "Document: Print Opportunity")
                End If
            Else
                Gallanex.Common.Utilities.LogError.Write(ex, "Document: Print Opportunity")
            End If
        End Try

    End Sub
    Public Shared Sub EntityPrint(ByVal cOpportunity As Act.Framework.Opportunities.Opportunity, ByVal sDocumentName As String)


        Try

            MessageBox.Show("Unsupported feature: EntityPrint")
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "OpportunityPrint")
        End Try

    End Sub

    Public Shared Sub EntityEmail(ByVal cOpportunity As Act.Framework.Opportunities.Opportunity, ByVal sDocumentName As String)

        Try

            MessageBox.Show("Unsupported feature: EntityEmail")
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "OpportunityEmail")
        End Try

    End Sub
    Public Shared Sub EntityCreateFromTemplate(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal HostTableName As ACTData.ACTTableName, ByVal EntityDataRow As DataRow, ByVal Entity As CustomSubEntityGallanex, ByVal EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal EntityParent As CustomSubEntityGallanex, ByVal EntityParentManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal EntityListChild As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex), ByVal EntityListChildManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal CurrentContact As Act.Framework.Contacts.Contact, ByVal CurrentCompany As Act.Framework.Companies.Company, ByVal CurrentGroup As Act.Framework.Groups.Group, ByVal CurrentOpportunity As Act.Framework.Opportunities.Opportunity, ByVal CurrentActivity As Act.Framework.Activities.Activity, ByVal Template As String, ByVal NewDocumentName As String, ByVal CreateHistory As Boolean, ByVal Attach As Boolean, ByVal intBeforeAction As Integer, ByVal intAfterAction As Integer, ByVal AutoExpandWordTable As Boolean, ByVal AttachToAll As Boolean, ByVal AttachContacts As Boolean, ByVal AttachGroups As Boolean, ByVal AttachCompanies As Boolean, ByVal AttachOpportnities As Boolean, ByVal PreferencesPrint As PreferencesDataSet, ByVal lPreview As Boolean)
        ' Declared outside the Try so that the Catch below can still close and dispose it after a
        ' failure.
        Dim MergeDoc As Gallanex.Common.DocEngine.MergeDocuments = Nothing
        Try

            ' This overload feeds the merge with the host table, data row, entity, parent, child
            ' list and their managers, plus the current activity, opportunity, contact, company
            ' and group.
            MergeDoc = New Gallanex.Common.DocEngine.MergeDocuments(HostApplication, HostFramework, HostTableName, EntityDataRow, Entity, EntityManager, EntityParent, EntityParentManager, EntityListChild, EntityListChildManager, CurrentActivity, CurrentOpportunity, CurrentContact, CurrentCompany, CurrentGroup, PreferencesPrint)
            'this takes time so default is NO
            MergeDoc.EmptyReturnString = String.Empty

            'create file name
            Dim sExt As String
            Dim sFileName As String = Template.Substring(Template.LastIndexOf("\") + 1)

            ' The extension rules are the same as in the opportunity method, and a template path
            ' with no dot throws into the Catch.
            sExt = Template.Substring(Template.ToString.LastIndexOf(".")).ToUpper

            If sExt = ".TPL" Then
                'from System.IO.File path. we are default to Act Write
                sExt = ".WPA"
            ElseIf sExt = ".ADT" Then
                'ACT for Windows 12
                sExt = ".DOC"
            Else
                'for Word, Excel etc...
            End If

            ' The before-action codes map to output extensions exactly as in the opportunity
            ' method.
            If Attach Then
                Select Case intBeforeAction
                    Case 0 'Attach Only
                    Case 1 'Attach PDF
                        sExt = ".RTF"
                    Case 2 'Attach MSWord
                        sExt = ".DOC"
                    Case 3 'Attach RTF
                        sExt = ".RTF"
                    Case 4 'Attach HTML
                        sExt = ".HTM"
                    Case 5 'Attach PDF
                        sExt = ".PDF"

                End Select
            End If
            'declare variables
            Dim sFile As String = String.Empty
            Dim sFieldName As String
            Dim sEntityName As String



            ' A name like "<<Contact Company Name>>" is a field reference: the markers are removed
            ' and the text is trimmed, the first word becomes the entity ("CONTACT") and the rest
            ' becomes the field ("COMPANY NAME"). Text with no space makes the entity Substring
            ' throw into the Catch.
            If NewDocumentName.Contains("<<") And NewDocumentName.Contains(">>") Then
                NewDocumentName = NewDocumentName.Replace("<<", "").Replace(">>", "").Trim()
                sFieldName = NewDocumentName.Substring(NewDocumentName.IndexOf(" ") + 1).ToUpper().Trim
                sEntityName = NewDocumentName.Substring(0, NewDocumentName.IndexOf(" ")).ToUpper

                ' An unknown entity word, a missing record or an unknown field leaves the name as
                ' the stripped text, for example "Contact Company Name".
                Select Case sEntityName

                    Case "CONTACT"
                        If Not CurrentContact Is Nothing Then

                            Dim oContactFD As Act.Framework.Contacts.ContactFieldDescriptor
                            oContactFD = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY(sFieldName, HostFramework)

                            If Not oContactFD Is Nothing Then
                                NewDocumentName = CStr(oContactFD.GetValue(CurrentContact))
                            End If

                        End If

                    Case "COMPANY"
                        If Not CurrentCompany Is Nothing Then

                            Dim oCompanyFD As Act.Framework.Companies.CompanyFieldDescriptor
                            oCompanyFD = Gallanex.Common.Classes.Companies.GetCompanyFieldDescriptorByANY(sFieldName, HostFramework)

                            If Not oCompanyFD Is Nothing Then
                                NewDocumentName = CStr(oCompanyFD.GetValue(CurrentCompany))
                            End If

                        End If

                    Case "GROUP"
                        If Not CurrentGroup Is Nothing Then

                            Dim oGroupFD As Act.Framework.Groups.GroupFieldDescriptor
                            oGroupFD = Gallanex.Common.Classes.Groups.GetGroupFieldDescriptorByANY(sFieldName, HostFramework)

                            If Not oGroupFD Is Nothing Then
                                NewDocumentName = CStr(oGroupFD.GetValue(CurrentGroup))
                            End If

                        End If

                    Case "OPPORTUNITY"
                        If Not CurrentOpportunity Is Nothing Then

                            Dim oOpportunityFD As Act.Framework.MutableEntities.MutableEntityFieldDescriptor
                            ' Opportunity fields are looked up through the mutable-entity
                            ' descriptor, the same lookup the series number uses in
                            ' OpportunityPrint.
                            oOpportunityFD = Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, sFieldName)

                            If Not oOpportunityFD Is Nothing Then
                                NewDocumentName = CStr(oOpportunityFD.GetValue(CurrentOpportunity))
                            End If

                        End If

                    Case Else

                End Select

            End If

            'Strip invalid charaters in filename 5/9/2011
            NewDocumentName = Gallanex.Common.Utilities.Strings.StripInvalidFileNameChars(NewDocumentName, "")

            ' The extension test ignores case, so ".repx" and ".REPX" both go to the report
            ' runner. sFile is still empty when passed in.
            If Template.EndsWith(".REPX", StringComparison.OrdinalIgnoreCase) Then
                ' The report runner receives the before-action code and the full record context,
                ' and whatever path it returns is used as the output file; the merge object is
                ' still created and cleaned up in this case.
                sFile = Reports.Run(HostFramework, HostApplication, Gallanex.Common.Reporting.Data.SecurityRoles.GridView, Reports.RunMode.InternalAutoRun, Template, sFile, NewDocumentName, intBeforeAction, HostTableName, CurrentContact, CurrentCompany, CurrentGroup, CurrentOpportunity, CurrentActivity, EntityManager, Entity)
            Else
                ' Any other template is merged into the temp folder under the resolved and
                ' stripped name.
                sFile = MergeDoc.MergeTemplate(Template, IO.Path.GetTempPath, NewDocumentName, sExt, AutoExpandWordTable, PreferencesPrint)
            End If

            If File.Exists(sFile) Then
                'Only DOC and RTF need convert too PDF.
                If Attach Then

                    If intBeforeAction = 1 Then
                        ' Only code 1 converts; a Nothing result below ends the method without
                        ' attaching or writing history.
                        sFile = ConvertToPDF(sFile, (IO.Path.GetTempPath & NewDocumentName & ".PDF"))

                        If sFile Is Nothing Then
                            MergeDoc.ProgressBarClose()
                            MergeDoc.Dispose(True)
                            Exit Sub
                        End If
                    End If

                    Dim oAttachNew As Act.Framework.SupplementalFiles.Attachment = Nothing
                    ' With AttachToAll and an entity, the entity drives the attach, and the four
                    ' flags choose which related contacts, groups, companies and opportunities
                    ' also receive it. Otherwise the file is attached to whichever current records
                    ' were passed.
                    If AttachToAll And Not Entity Is Nothing Then

                        oAttachNew = MergeDoc.DocumentAttach(HostFramework, Entity, AttachContacts, AttachGroups, AttachCompanies, AttachOpportnities, sFile, sFile.Substring(sFile.LastIndexOf("\") + 1))

                    Else
                        oAttachNew = MergeDoc.DocumentAttach(HostFramework, CurrentContact, CurrentGroup, CurrentCompany, CurrentOpportunity, sFile, sFile.Substring(sFile.LastIndexOf("\") + 1))
                    End If


                    If Not oAttachNew Is Nothing Then
                        Select Case intAfterAction
                            Case 0 'Do nothing

                                MessageBox.Show("Document was attached : " & oAttachNew.DisplayName, AssemblyInfo.Product, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Case 1 'Edit Document

                                MergeDocuments.DocumentOpen(HostApplication, oAttachNew.FileName, CurrentContact, PreferencesPrint)

                            Case 2 'Send Email

                                Dim sBody As String = String.Empty
                                If Not PreferencesPrint.GetValue("Email.Template") = "" Then
                                    'if a tempate was specified then we want to merge the temaplte and keep the orinal subject line.

                                    If File.Exists(PreferencesPrint.GetValue("Email.Template")) Then
                                        Dim xTemplate As String = PreferencesPrint.GetValue("Email.Template")
                                        Dim sFileBodyName As String = xTemplate.Substring(xTemplate.LastIndexOf("\") + 1)
                                        Dim sEBodyName As String = sFileBodyName.Substring(0, sFileBodyName.LastIndexOf("."))
                                        Dim sEBodyExt As String = sFileBodyName.Substring(sFileBodyName.LastIndexOf("."))
                                        'Let's merge the template into a html file using html page, independant of the Act Version
                                        MergeDoc.MergeTemplate(xTemplate, IO.Path.GetTempPath, sFileBodyName, ".HTM", AutoExpandWordTable, PreferencesPrint)
                                        'now let's get the message body to a string variable
                                        sBody = MergeDoc.GetMessageBody(IO.Path.GetTempPath & sFileBodyName & ".HTM", PreferencesPrint)

                                    End If
                                End If


                                ' Unlike the opportunity method, the subject is always the display
                                ' name without its extension, and preview follows lPreview.
                                Email.SendEmailviaOutLook(CurrentContact, (IIf(Not (sBody = String.Empty), sBody, String.Empty)), Utilities.Computer.JustFileNameNoExt(oAttachNew.DisplayName), CreateHistory, False, False, oAttachNew.FileName, lPreview)

                            Case 3 'Send to Clipboard

                                'Look for images and other files in the FilesDirectory.
                                Dim sourceFilesDirectory As String = System.IO.Directory.GetParent(sFile).FullName & "\" & System.IO.Path.GetFileNameWithoutExtension(oAttachNew.DisplayName) & "_files\"
                                ' When that folder is missing, the email helper still receives
                                ' this one-element array whose only slot is Nothing.
                                Dim FileArray(0) As String


                                If System.IO.Directory.Exists(sourceFilesDirectory) Then

                                    Dim sFiles() As String = System.IO.Directory.GetFiles(sourceFilesDirectory, "*.png")
                                    Dim sFiles1() As String = System.IO.Directory.GetFiles(sourceFilesDirectory, "*.jpg")
                                    Dim sFiles2() As String = System.IO.Directory.GetFiles(sourceFilesDirectory, "*.gif")
                                    Dim sFiles3() As String = System.IO.Directory.GetFiles(sourceFilesDirectory, "*.bmp")
                                    Dim sFiles4() As String = System.IO.Directory.GetFiles(sourceFilesDirectory, "*.tif")
                                    Dim c As Integer = 0
                                    Dim icounter As Integer = 0
                                    ' c is the total count minus one, the upper bound for ReDim: 2
                                    ' png and 1 gif give c = 2 and three slots, while no images
                                    ' give c = -1 and an empty array.
                                    c = sFiles.Length
                                    c = c + sFiles1.Length
                                    c = c + sFiles2.Length
                                    c = c + sFiles3.Length
                                    c = c + sFiles4.Length
                                    c = c - 1
                                    ReDim FileArray(c)

                                    Dim sFileItem As String
                                    ' icounter fills the array in pattern order: png, then jpg,
                                    ' gif, bmp and tif.
                                    For Each sFileItem In sFiles
                                        FileArray(icounter) = sFileItem
                                        icounter = icounter + 1
                                    Next
                                    For Each sFileItem In sFiles1
                                        FileArray(icounter) = sFileItem
                                        icounter = icounter + 1
                                    Next
                                    For Each sFileItem In sFiles2
                                        FileArray(icounter) = sFileItem
                                        icounter = icounter + 1
                                    Next
                                    For Each sFileItem In sFiles3
                                        FileArray(icounter) = sFileItem
                                        icounter = icounter + 1
                                    Next
                                    For Each sFileItem In sFiles4
                                        FileArray(icounter) = sFileItem
                                        icounter = icounter + 1
                                    Next

                                End If

                                ' With an entity, the message also goes to the entity's contacts
                                ' besides the current contact.
                                If Not Entity Is Nothing Then

                                    Dim sSubject As String = String.Empty
                                    ' The text read from the attachment is passed second, where
                                    ' the Send Email branch passes the body, and the subject is
                                    ' the display name without its extension.
                                    sSubject = MergeDoc.GetMessageBody(oAttachNew.FileName, PreferencesPrint)

                                    Email.SendEmailviaOutLook(CurrentContact, Entity.GetContacts(Nothing), sSubject, Utilities.Computer.JustFileNameNoExt(oAttachNew.DisplayName), CreateHistory, False, False, String.Empty, lPreview, FileArray)
                                Else

                                    Dim sSubject As String = String.Empty

                                    sSubject = MergeDoc.GetMessageBody(oAttachNew.FileName, PreferencesPrint)
                                    ' Without an entity, only the current contact is addressed,
                                    ' with the same collected image files.
                                    Email.SendEmailviaOutLook(CurrentContact, sSubject, Utilities.Computer.JustFileNameNoExt(oAttachNew.DisplayName), CreateHistory, False, False, String.Empty, lPreview, FileArray)
                                End If

                            Case 4 'Print Document

                                ' Prints through the shell verb as in the opportunity method,
                                ' without waiting for the print to finish.
                                Dim psi As ProcessStartInfo = New ProcessStartInfo()
                                psi.Verb = "print"
                                psi.WindowStyle = ProcessWindowStyle.Hidden
                                psi.FileName = oAttachNew.FileName
                                psi.UseShellExecute = True
                                Process.Start(psi)


                            Case 5 'Fax Document
                                ' Unlike the opportunity method, a missing current contact yields
                                ' an empty number, which skips faxing instead of throwing.
                                Dim sFaxPhone As String = If(CurrentContact Is Nothing, String.Empty, CStr(CurrentContact.Fields("TBL_CONTACT.FAX_PHONE", True)))
                                Dim sFullName As String = If(CurrentContact Is Nothing, String.Empty, CStr(CurrentContact.Fields("TBL_CONTACT.FULLNAME", True)))
                                If Not (sFaxPhone = "") Then
                                    Try
                                        Dim bError As Boolean = True

                                        If bError Then
                                            Dim m_Fax As Object = CreateObject("Faxserver.FaxServer")
                                            m_Fax.Connect(System.Environment.MachineName)
                                            Dim m_Doc As Object = m_Fax.CreateDocument(oAttachNew.FileName)
                                            m_Doc.FaxNumber = sFaxPhone
                                            m_Doc.RecipientName = sFullName
                                            m_Doc.DisplayName = oAttachNew.DisplayName
                                            Dim m_Result As Integer = m_Doc.Send
                                            m_Doc = Nothing
                                            m_Fax.Disconnect()
                                            m_Fax = Nothing
                                            System.Threading.Thread.Sleep(2000)
                                        Else

                                        End If

                                    Catch ex As Exception
                                        ' Fax errors are shown in a message box and not logged.
                                        MessageBox.Show(ex.Message, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                                    End Try
                                End If


                        End Select
                    End If
                Else
                    'intBeforeAction=-1 if no print or attach is checked so dont open any file
                    If Not intBeforeAction = -1 Then
                        ' The merged file is opened only if it still exists on disk.
                        If File.Exists(sFile) Then
                            MergeDocuments.DocumentOpen(HostApplication, sFile, CurrentContact, PreferencesPrint)
                        End If
                    End If

                End If

                ' Both texts are built even when there is no current contact, but a history is
                ' created only for a current contact.
                If CreateHistory Then

                    Dim sHistoryDetails As String = String.Empty
                    Dim sHistorySummary As String = String.Empty
                    If Attach Then
                        sHistoryDetails = "Document attached: '" & (sFile.Substring(sFile.LastIndexOf("\") + 1)) & "'"
                    Else

                        sHistoryDetails = "Document created: '" & (sFile.Substring(sFile.LastIndexOf("\") + 1)) & "'"

                    End If
                    If Attach Then
                        sHistorySummary = "A document from template '" & (Template.Substring(Template.LastIndexOf("\") + 1)) & "' was created and attached to the documents tab."
                    Else

                        sHistorySummary = "A document from template '" & (Template.Substring(Template.LastIndexOf("\") + 1)) & "' was created but was NOT attached."

                    End If

                    If Not CurrentContact Is Nothing Then
                        Dim oHistory As Act.Framework.Histories.History = HostFramework.Histories.CreateHistory(CurrentContact, Guid.Empty, HostFramework.Histories.GetHistoryType("Attachment"), False, System.DateTime.Now, System.DateTime.Now, sHistoryDetails, sHistorySummary)
                        oHistory.Update()
                    End If

                End If
            End If

            ' Normal-path cleanup; the Catch repeats it only when an exception occurred.
            MergeDoc.ProgressBarClose()
            MergeDoc.Dispose(True)
        Catch ex As Exception
            ' Cleanup is wrapped separately, so a failure here is logged on its own and does not
            ' hide the original exception handled below.
            If MergeDoc IsNot Nothing Then
                Try
                    MergeDoc.ProgressBarClose()
                    MergeDoc.Dispose(True)
                Catch exCleanup As Exception
                    Gallanex.Common.Utilities.LogError.Write(exCleanup, "Document: MergeDocuments cleanup")
                End Try
            End If

            ' Same 30-character RPC test as in the opportunity method; the log label still reads
            ' "Print Opportunity".
            If ex.Message.Length > 29 Then
                If ex.Message.Substring(0, 30) = "The RPC server is unavailable." Then
                    MessageBox.Show("Word was not responding. Please try again.", "ACT", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    Gallanex.Common.Utilities.LogError.Write(ex, "Document: Print Opportunity")
                End If
            Else
                Gallanex.Common.Utilities.LogError.Write(ex, "Document: Print Opportunity")
            End If
        End Try

    End Sub


    ''' <summary>
    ''' ActivityPrint
    ''' </summary>
    ''' <param name="cActivity"></param>
    ''' <param name="cContact"></param>
    ''' <param name="sTemplate"></param>
    ''' <param name="sEmailSubject"></param>
    ''' <remarks></remarks>
    Public Shared Sub ActivityPrint(ByVal cActivity As Act.Framework.Activities.Activity, ByVal cContact As Act.Framework.Contacts.Contact, ByVal sTemplate As String, ByVal sEmailSubject As String)

        MessageBox.Show("Unsupported feature: ActivityPrint")

    End Sub

    ''' <summary>
    ''' ActivityEmail
    ''' </summary>
    ''' <param name="cActivity"></param>
    ''' <param name="cContact"></param>
    ''' <param name="sTemplate"></param>
    ''' <param name="sEmailSubject"></param>
    ''' <remarks></remarks>
    Public Shared Sub ActivityEmail(ByVal cActivity As Act.Framework.Activities.Activity, ByVal cContact As Act.Framework.Contacts.Contact, ByVal sTemplate As String, ByVal sEmailSubject As String)

    End Sub

    ''' <summary>
    ''' ActivityCreateFromTemplate
    ''' </summary>
    ''' <param name="HostApplication">Application object of Host Application.</param>
    ''' <param name="cActivity"></param>
    ''' <param name="cContact"></param>
    ''' <param name="sTemplate"></param>
    ''' <param name="lPreview"></param>
    ''' <param name="sNewDocumentName"></param>
    ''' <param name="Preferences"></param>
    ''' <remarks></remarks>
    Public Shared Sub ActivityCreateFromTemplate(ByVal HostFramework As Act.Framework.ActFramework, ByVal HostApplication As Act.UI.ActApplication, ByVal cActivity As Act.Framework.Activities.Activity, ByVal cContact As Act.Framework.Contacts.Contact, ByVal sTemplate As String, ByVal lPreview As Boolean, ByVal sNewDocumentName As String, ByVal Preferences As PreferencesDataSet)
        ' Forwards with no email subject and AutoExpandWordTable set to False; the reversed
        ' framework and application order picks the ten-parameter overload. sNewDocumentName is
        ' passed along but is not used there.
        ActivityCreateFromTemplate(HostApplication, HostFramework, cActivity, cContact, sTemplate, Nothing, lPreview, sNewDocumentName, False, Preferences)
    End Sub

    ''' <summary>
    ''' ActivityCreateFromTemplate
    ''' </summary>
    ''' <param name="HostApplication">Application object of Host Application.</param>
    ''' <param name="cActivity"></param>
    ''' <param name="cContact"></param>
    ''' <param name="sTemplate"></param>
    ''' <param name="lPreview"></param>
    ''' <param name="sNewDocumentName"></param>
    ''' <param name="AutoExpandWordTable"></param>
    ''' <param name="Preferences"></param>
    ''' <remarks></remarks>
    Public Shared Sub ActivityCreateFromTemplate(ByVal HostFramework As Act.Framework.ActFramework, ByVal HostApplication As Act.UI.ActApplication, ByVal cActivity As Act.Framework.Activities.Activity, ByVal cContact As Act.Framework.Contacts.Contact, ByVal sTemplate As String, ByVal lPreview As Boolean, ByVal sNewDocumentName As String, ByVal AutoExpandWordTable As Boolean, ByVal Preferences As PreferencesDataSet)
        ' Same forwarding as above, but keeps the caller's AutoExpandWordTable value.
        ActivityCreateFromTemplate(HostApplication, HostFramework, cActivity, cContact, sTemplate, Nothing, lPreview, sNewDocumentName, AutoExpandWordTable, Preferences)
    End Sub

    ''' <summary>
    ''' ActivityCreateFromTemplate
    ''' </summary>
    ''' <param name="HostApplication">Application object of Host Application.</param>
    ''' <param name="cActivity"></param>
    ''' <param name="cContact"></param>
    ''' <param name="sTemplate"></param>
    ''' <param name="sEmailSubject"></param>
    ''' <param name="lPreview"></param>
    ''' <param name="sNewDocumentName"></param>
    ''' <param name="Preferences"></param>
    ''' <remarks></remarks>
    Public Shared Sub ActivityCreateFromTemplate(ByVal HostFramework As Act.Framework.ActFramework, ByVal HostApplication As Act.UI.ActApplication, ByVal cActivity As Act.Framework.Activities.Activity, ByVal cContact As Act.Framework.Contacts.Contact, ByVal sTemplate As String, ByVal sEmailSubject As String, ByVal lPreview As Boolean, ByVal sNewDocumentName As String, ByVal Preferences As PreferencesDataSet)
        ' Forwards the given subject with AutoExpandWordTable set to False.
        ActivityCreateFromTemplate(HostApplication, HostFramework, cActivity, cContact, sTemplate, sEmailSubject, lPreview, sNewDocumentName, False, Preferences)
    End Sub

    ''' <summary>
    ''' ActivityCreateFromTemplate
    ''' </summary>
    ''' <param name="HostApplication">Application object of Host Application.</param>
    ''' <param name="cActivity"></param>
    ''' <param name="cContact"></param>
    ''' <param name="sTemplate"></param>
    ''' <param name="sEmailSubject"></param>
    ''' <param name="lPreview"></param>
    ''' <param name="sNewDocumentName"></param>
    ''' <param name="AutoExpandWordTable"></param>
    ''' <param name="PreferencesPrint"></param>
    ''' <remarks></remarks>
    Public Shared Sub ActivityCreateFromTemplate(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal cActivity As Act.Framework.Activities.Activity, ByVal cContact As Act.Framework.Contacts.Contact, ByVal sTemplate As String, ByVal sEmailSubject As String, ByVal lPreview As Boolean, ByVal sNewDocumentName As String, ByVal AutoExpandWordTable As Boolean, ByVal PreferencesPrint As PreferencesDataSet)

        Try

            ' The merge object gets the contact and the activity, and the merged output becomes
            ' the email body, not a saved document.
            Dim MergeDoc As New Gallanex.Common.DocEngine.MergeDocuments(HostApplication, HostFramework, cContact, cActivity)

            'this takes time so default is NO
            MergeDoc.EmptyReturnString = String.Empty

            ' The merged HTML is written to the temp folder as the template's file name plus the
            ' extension. GetTempPath ends with a backslash, so plain concatenation builds a valid path.
            Dim sFileName As String = sTemplate.Substring(sTemplate.LastIndexOf("\") + 1)
            ' The extension comes from the template file name and keeps the name intact, so
            ' "Note.htm" is written and then read back as "Note.htm.HTM"; a name with no dot
            ' throws into the Catch.
            Dim sExt As String = sFileName.Substring(sFileName.LastIndexOf(".")).ToUpper
            'Activity print can only be html
            MergeDoc.MergeTemplate(sTemplate, IO.Path.GetTempPath, sFileName, sExt, AutoExpandWordTable, PreferencesPrint)
            ' The body is extracted from the merged HTML file written just above.
            Dim sBody As String = MergeDoc.GetMessageBodyFromHTML(IO.Path.GetTempPath & sFileName & sExt, PreferencesPrint)
            ' A return receipt is requested only when the preference is exactly "TRUE".
            Dim enReceipt As Boolean = IIf(PreferencesPrint.GetValue("ReturnReceipt.Activity") = "TRUE", True, False)
            ' The preference must be numeric: an empty or non-numeric value makes CInt throw, and
            ' a value outside the Int16 range overflows. Either case is logged and no email is
            ' sent.
            Dim iHistoryType As Int16 = CInt(PreferencesPrint.GetValue("CreateHistory.Activity"))

            ' A missing or empty subject is replaced by MergeDoc(PreferencesPrint). Or evaluates
            ' both tests, which is harmless because VB compares Nothing as an empty string.
            If sEmailSubject Is Nothing Or sEmailSubject = String.Empty Then
                sEmailSubject = MergeDoc(PreferencesPrint)
            End If

            Dim oAssemblyInfo As Gallanex.Common.DocEngine.AssemblyInfo = New AssemblyInfo()
            ' A host major version above 10, for example 11, uses the Email helper with history
            ' off. Version 10 or below emails through the merge object, where a nonzero history
            ' preference turns history on.
            If oAssemblyInfo.ACTVersion.Major > 10 Then
                Email.SendEmailviaOutLook(cContact, sBody, sEmailSubject, False, enReceipt, False, Nothing, lPreview)
            Else
                MergeDoc.DocumentEmail(HostApplication, MergeDoc.AttachedContact, sBody, sEmailSubject, CBool(iHistoryType), enReceipt, Nothing, lPreview)
            End If


            ' Closes the progress display and disposes only on success; on failure the exception
            ' is logged under "Print Activity".
            MergeDoc.ProgressBarClose()
            MergeDoc.Dispose(True)
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "Print Activity")
        End Try

    End Sub
    Public Shared Sub ActivityPrintFromTemplate(ByVal HostFramework As Act.Framework.ActFramework, ByVal HostApplication As Act.UI.ActApplication, ByVal cActivity As Act.Framework.Activities.Activity, ByVal cContact As Act.Framework.Contacts.Contact, ByVal sTemplate As String, ByVal sEmailSubject As String, ByVal lPreview As Boolean, ByVal Preferences As PreferencesDataSet)
        ' Forwards with AutoExpandWordTable set to False, swapping the framework and application
        ' arguments to reach the full overload.
        Call ActivityPrintFromTemplate(HostApplication, HostFramework, cActivity, cContact, sTemplate, sEmailSubject, lPreview, False, Preferences)
    End Sub

    ''' <summary>
    ''' ActivityPrintFromTemplate
    ''' </summary>
    ''' <param name="HostApplication">Application object of Host Application.</param>
    ''' <param name="cActivity"></param>
    ''' <param name="cContact"></param>
    ''' <param name="sTemplate"></param>
    ''' <param name="sEmailSubject"></param>
    ''' <param name="lPreview"></param>
    ''' <param name="AutoExpandWordTable"></param>
    ''' <param name="PreferencesPrint"></param>
    ''' <remarks></remarks>
    Public Shared Sub ActivityPrintFromTemplate(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal cActivity As Act.Framework.Activities.Activity, ByVal cContact As Act.Framework.Contacts.Contact, ByVal sTemplate As String, ByVal sEmailSubject As String, ByVal lPreview As Boolean, ByVal AutoExpandWordTable As Boolean, ByVal PreferencesPrint As PreferencesDataSet)

        Try

            ' Follows the same merge-to-HTML-and-email steps as ActivityCreateFromTemplate, except
            ' that the subject is used exactly as passed, even when it is Nothing or empty.
            Dim MergeDoc As New Gallanex.Common.DocEngine.MergeDocuments(HostApplication, HostFramework, cContact, cActivity)

            'this takes time so default is NO
            MergeDoc.EmptyReturnString = String.Empty

            Dim sFileName As String = sTemplate.Substring(sTemplate.LastIndexOf("\") + 1)
            Dim sExt As String = sFileName.Substring(sFileName.LastIndexOf(".")).ToUpper
            'Activity print can only be html
            MergeDoc.MergeTemplate(sTemplate, IO.Path.GetTempPath, sFileName, sExt, AutoExpandWordTable, PreferencesPrint)
            ' The body is read from the temp folder as the template file name plus its upper-cased
            ' extension.
            Dim sBody As String = MergeDoc.GetMessageBodyFromHTML(IO.Path.GetTempPath & sFileName & sExt, PreferencesPrint)
            Dim enReceipt As Boolean = IIf(PreferencesPrint.GetValue("ReturnReceipt.Activity") = "TRUE", True, False)
            ' The same numeric rule applies: a non-numeric history preference throws, and the
            ' email is not sent.
            Dim iHistoryType As Int16 = CInt(PreferencesPrint.GetValue("CreateHistory.Activity"))
            Dim oAssemblyInfo As Gallanex.Common.DocEngine.AssemblyInfo = New AssemblyInfo()
            ' Versions above 10 ignore the history preference, while older versions pass it as a
            ' Boolean to DocumentEmail.
            If oAssemblyInfo.ACTVersion.Major > 10 Then
                Email.SendEmailviaOutLook(cContact, sBody, sEmailSubject, False, enReceipt, False, Nothing, lPreview)
            Else
                MergeDoc.DocumentEmail(HostApplication, MergeDoc.AttachedContact, sBody, sEmailSubject, CBool(iHistoryType), enReceipt, Nothing, lPreview)
            End If


            ' Cleanup runs only on the normal path, as in the activity create method.
            MergeDoc.ProgressBarClose()
            MergeDoc.Dispose(True)
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "Print Activity")
        End Try

    End Sub


#End Region

End Class
