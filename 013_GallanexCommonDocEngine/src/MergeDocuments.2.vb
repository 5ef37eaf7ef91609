' Attaches files to Act! records through a history entry, sends or drafts email to a contact,
' creates and opens documents by file extension, and opens templates in the report designer, Word
' or an HTML editor. DocumentOpen and TemplateOpenWithWord route .DOC, .RTF and .ADT files to
' DocumentOpenWithWord, which starts Word by COM automation only for .ADT and shell-opens the
' rest. The MergeTemplate and MergeTemplateWORD overloads fill in default arguments and lead to
' ten-argument versions. The ten-argument MergeTemplate picks the Act! or Word merge from a user
' preference and closes the progress bar on every exit. Instance members use the class's own
' HostFramework, while the Shared members work only from the arguments they are given.
Imports Act.UI
Imports Act.Framework

Imports System.Runtime.InteropServices
Imports Act.Framework.Companies
Imports Act.Framework.Contacts
Imports Act.Framework.Histories
Imports Act.Framework.Groups
Imports Act.Framework.MutableEntities
Imports Act.Framework.Opportunities
Imports Act.Shared.Collections
Imports Gallanex.Common.Classes
Imports Gallanex.Common
Imports Gallanex.Common.Csv
Imports System.IO
Imports System.Collections.Specialized
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Reporting.Gallanex

Partial Public Class MergeDocuments

#Region " Common "

    'Attach Document Management
    ''' <summary>
    ''' Attach document to Company List
    ''' </summary>
    Public Function DocumentAttach(ByVal HostFramework As Act.Framework.ActFramework, _
                                   ByVal cEntity As CustomSubEntityGallanex, _
                                   ByVal lAttachtoContactList As Boolean, _
                                   ByVal lAttachtoGroupList As Boolean, _
                                   ByVal lAttachtoCompanyList As Boolean, _
                                   ByVal lAttachtoOpportunityList As Boolean,
                                   ByVal sDocumentName As String, ByVal sDisplayName As String) As Act.Framework.SupplementalFiles.Attachment
        Try

            Dim cAttachment As Act.Framework.SupplementalFiles.Attachment = HostFramework.SupplementalFileManager.CreateAttachment(Act.Framework.SupplementalFiles.AttachmentMate.Company, sDocumentName, sDisplayName, False)

            ' Each list is fetched only when its flag is set and the entity returns a non-Nothing
            ' list. Otherwise it stays Nothing and that record type gets no link. The getter runs
            ' twice, once for the test and once for the assignment.
            Dim cContactList As Act.Framework.Contacts.ContactList = Nothing
            If lAttachtoContactList Then
                If cEntity.GetContacts(Nothing) IsNot Nothing Then
                    cContactList = cEntity.GetContacts(Nothing)
                End If
            End If

            Dim cGroupList As GroupList = Nothing
            If lAttachtoGroupList Then
                If cEntity.GetGroups(Nothing) IsNot Nothing Then
                    cGroupList = cEntity.GetGroups(Nothing)
                End If
            End If

            Dim cCompanyList As CompanyList = Nothing
            If lAttachtoCompanyList Then
                If cEntity.GetCompanies(Nothing) IsNot Nothing Then
                    cCompanyList = cEntity.GetCompanies(Nothing)
                End If
            End If

            Dim cOpportunityList As OpportunityList = Nothing
            If lAttachtoOpportunityList Then
                If cEntity.GetOpportunities(Nothing) IsNot Nothing Then
                    cOpportunityList = cEntity.GetOpportunities(Nothing)
                End If
            End If
            ' One history links the attachment to every non-Nothing list, with the attachment's
            ' file name as Regarding and "Details" as the details text. Start and end are both the
            ' current time, and the current user's own contact record ID is passed for both user
            ' arguments.
            Me.HostFramework.Histories.CreateHistory(cContactList, cGroupList, cCompanyList, cOpportunityList, Guid.Empty, New Act.Framework.Histories.HistoryType(Act.Framework.Histories.SystemHistoryType.None), False, DateTime.Now, DateTime.Now, cAttachment.FileName, "Details", cAttachment, Me.HostFramework.Contacts.GetMyRecord.ID, Me.HostFramework.Contacts.GetMyRecord.ID)
            Return cAttachment
        Catch ex As Exception
            ' Any failure, whether creating the attachment or writing the history, is logged and
            ' the function returns Nothing, so callers must test the result.
            LogError.Write(ex, "MergeTemplate:AttachDocument:Company")
        End Try
        Return Nothing
    End Function

    Public Function OLDDocumentAttach(ByVal HostFramework As Act.Framework.ActFramework, ByVal cOpportunity As Act.Framework.Opportunities.Opportunity, ByVal sDocumentName As String, ByVal sDisplayName As String) As Act.Framework.SupplementalFiles.Attachment
        Dim cContactList As Act.Framework.Contacts.ContactList = Nothing
        Dim cGroupList As GroupList = Nothing
        Dim cCompanyList As CompanyList = Nothing
        ' Only the opportunity list is filled, from the opportunity's ID, and the contact, group
        ' and company lists stay Nothing. CreateHistory is called late-bound through CallByName,
        ' so argument types are resolved at run time.
        Try
            Dim cAttachment As Act.Framework.SupplementalFiles.Attachment = HostFramework.SupplementalFileManager.CreateAttachment(Act.Framework.SupplementalFiles.AttachmentMate.Company, sDocumentName, sDisplayName, False)
            CallByName(Me.HostFramework.Histories, "CreateHistory", CallType.Method, cContactList, cGroupList, cCompanyList, Gallanex.Common.Classes.Opportunities.GetOpportunityListByGuid(Me.HostFramework, cOpportunity.ID), Guid.Empty, New Act.Framework.Histories.HistoryType(Act.Framework.Histories.SystemHistoryType.None), False, DateTime.Now, DateTime.Now, "Regarding", "details", cAttachment, Me.HostFramework.Contacts.GetMyRecord.ID, Me.HostFramework.Contacts.GetMyRecord.ID)
            Return cAttachment
        Catch ex As Exception
            LogError.Write(ex, "MergeTemplate:AttachDocument:Company")
        End Try
        Return Nothing
    End Function

#End Region

#Region " Merge Email "

    ''' <summary>
    ''' Email Document to Recipient
    ''' </summary>
    Public Sub DocumentEmail(ByVal HostApplication As Act.UI.ActApplication, ByVal cContact As Act.Framework.Contacts.Contact, ByVal sMessageBody As String, ByVal sEmailSubject As String, ByVal lCreateHistory As Boolean, ByVal lReturnReceipt As Boolean, ByVal sAttachments As String, ByVal lPreview As Boolean)
        Try
            ' A missing contact is logged as an error rather than thrown, so the caller gets no
            ' sign that no email was made.
            If cContact Is Nothing Then
                LogError.Write(New Exception("EmailDocument: Contact can not be empty"), "EmailDocument: Contact can not be empty")
                Return
            End If

            ' The whole attachment string becomes one entry, read as a single path. An empty
            ' string, or Nothing (which equals String.Empty in VB), sends a Nothing collection, so
            ' no attachment is added.
            Dim sc As New StringCollection
            If sAttachments = String.Empty Then
                sc = Nothing
            Else
                sc.Add(sAttachments)
            End If
            ' Preview opens an editable draft that prompts the user about history, and the subject
            ' and lCreateHistory are not passed to it. Without preview the message is sent
            ' straight to the contact with those values.
            If lPreview Then
                HostApplication.UIEmailManager.CreateEmailDraft(cContact, sMessageBody, True, Act.Framework.Preferences.Enums.EmailCreateHistoryType.PromptUser, lReturnReceipt, False, sc)
            Else
                HostApplication.UIEmailManager.SendEmailToContact(cContact, sMessageBody, sEmailSubject, lCreateHistory, lReturnReceipt, False, sc)
            End If
        Catch ex As Exception
            LogError.Write(ex, "MergeTemplate:EmailDocument")
        End Try
    End Sub

    Public Sub DocumentEmailDraft(ByVal HostApplication As Act.UI.ActApplication, ByVal cContact As Act.Framework.Contacts.Contact, ByVal sMessageBody As String, ByVal sEmailSubject As String, ByVal lCreateHistory As Boolean, ByVal lReturnReceipt As Boolean, ByVal sAttachments As String, ByVal lPreview As Boolean)
        Try
            If cContact Is Nothing Then
                LogError.Write(New Exception("EmailDocument: Contact can not be empty"), "EmailDocument: Contact can not be empty")
                Return
            End If

            ' Attachment handling matches DocumentEmail, but this overload always opens a draft
            ' and never sends directly.
            Dim sc As New StringCollection
            If sAttachments = String.Empty Then
                sc = Nothing
            Else
                sc.Add(sAttachments)
            End If

            HostApplication.UIEmailManager.CreateEmailDraft(cContact, sMessageBody, True, Act.Framework.Preferences.Enums.EmailCreateHistoryType.PromptUser, lReturnReceipt, False, sc)
        Catch ex As Exception
            LogError.Write(ex, "MergeTemplate:EmailDocument")
        End Try
    End Sub

    Public Sub DocumentEmailDraft(ByVal HostApplication As Act.UI.ActApplication, ByVal cContact As Act.Framework.Contacts.Contact, ByVal sMessageBody As String)
        Try
            If cContact Is Nothing Then
                LogError.Write(New Exception("EmailDocument: Contact can not be empty"), "EmailDocument: Contact can not be empty")
                Return
            End If

            ' The shortest overload passes only the contact and body, so the draft uses the email
            ' manager's own defaults for everything else.
            HostApplication.UIEmailManager.CreateEmailDraft(cContact, sMessageBody)
        Catch ex As Exception
            LogError.Write(ex, "MergeTemplate:EmailDocument")
        End Try
    End Sub

#End Region

#Region " Open Document "

    ''' <summary>
    ''' Create new blank document
    ''' </summary>
    Public Function DocumentCreate(ByVal HostApplication As Act.UI.ActApplication, ByVal DocumentNameAndPath As String, ByVal cContact As Act.Framework.Contacts.Contact, ByVal lOpenDocument As Boolean, ByVal lHideActFields As Boolean, ByVal sTableName As String, ByVal Preferences As PreferencesDataSet)
        Try
            ' The extension runs from the last dot, including the dot, so "Letter.final.doc" gives
            ' ".doc", which becomes ".DOC". A path with no dot makes LastIndexOf return -1,
            ' Substring throws, and the Catch returns "".
            Dim FileExt As String = DocumentNameAndPath.Substring(DocumentNameAndPath.LastIndexOf("."))

            Select Case FileExt.ToUpper
                ' The message is shown and control falls out of the Select to the final Return "",
                ' so no file is created.
                Case ".WPA", ".TPL"
                    MessageBox.Show("WPA not supported in Impact 11." & vbCr & vbCr, "Impact")

                Case ".DOC", ".RTF", ".ADT"
                    ' FileMode.Create makes a new file or truncates an existing one to zero bytes,
                    ' and closing the StreamWriter also closes the FileStream. The result is an
                    ' empty file at the given path, and that path is returned.
                    Dim NewWordDoc As FileStream = New FileStream(DocumentNameAndPath, FileMode.Create, FileAccess.Write)
                    Dim sw As New StreamWriter(NewWordDoc)
                    sw.Close()
                    Return DocumentNameAndPath

                Case Else
                    Return ""
            End Select

        Catch ex As Exception
            Return ""
        End Try

        ' The function has no As clause, so it returns Object. "" signals that no document was
        ' created.
        Return ""
    End Function

    Public Shared Sub DocumentOpen(ByVal HostApplication As Act.UI.ActApplication, ByVal DocumentNameAndPath As String, ByVal cContact As Act.Framework.Contacts.Contact, ByVal Preferences As PreferencesDataSet)
        ' Unlike DocumentCreate there is no Try, so a path without a dot throws to the caller from
        ' the Substring call.
        Dim FileExt As String = DocumentNameAndPath.Substring(DocumentNameAndPath.LastIndexOf("."))

        Select Case FileExt.ToUpper
            Case ".WPA", ".TPL"
                ' .WPA and .TPL go to DocumentOpenWithVerb along with the contact, and .DOC, .RTF
                ' and .ADT go through DocumentOpenWithWord.
                DocumentOpenWithVerb(DocumentNameAndPath, cContact)
                Return

            Case ".DOC", ".RTF", ".ADT"
                DocumentOpenWithWord(DocumentNameAndPath)
                Return

            Case Else
                ' Any other extension is shell-opened with whatever program Windows associates
                ' with it.
                System.Diagnostics.Process.Start(DocumentNameAndPath)
        End Select
    End Sub

#End Region

#Region " TemplateMgmt Open Template Options "

    Public Shared Sub TemplateOpenWithReportDesigner(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal DocumentNameAndPath As String, ByVal cContact As Contact, ByVal sTableName As String, ByVal Preferences As PreferencesDataSet)
        Try
            Cursor.Current = Cursors.WaitCursor

            ' The layout is loaded before the security check, because the required role is read
            ' from the loaded template. Database and connection string come from HostApplication's
            ' framework, while the user's role is read through the HostFramework argument.
            Dim xTemplate As New Gallanex.Common.Reporting.Gallanex.ReportDesigner.XtraReportACT
            xTemplate.LoadLayout(DocumentNameAndPath)
            xTemplate.ReportPath = DocumentNameAndPath
            xTemplate.CurrentDatabase = HostApplication.ActFramework.CurrentDatabase
            xTemplate.CurrentConnectionString = HostApplication.ActFramework.CurrentACTOLEDB2

            Dim SecurityRole As Gallanex.Common.Reporting.Data.SecurityRoles = Gallanex.Common.Reporting.Data.GetMyRecordRole(HostFramework.CurrentACTOLEDB2, HostFramework.CurrentDatabase)
            ' Layouts that need a higher security role than the user's are refused. The template is
            ' disposed because no form will take ownership of it.
            If xTemplate.SecurityRole > SecurityRole Then

                MessageBox.Show("Can not modify this report." & vbCr & vbCr & "You need a higher security level.", "Impact Report Designer", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                xTemplate.Dispose()
                Return
            End If

            Try
                Cursor.Current = Cursors.WaitCursor

                Dim ribbonForm As New Gallanex.Common.Reporting.frmReportDesigner(xTemplate)

                Cursor.Current = Cursors.WaitCursor
                ribbonForm.WindowState = FormWindowState.Normal
                ribbonForm.Show(HostApplication)

            Catch ex As Exception
                LogError.Write(ex, "LoadRepxFile:ribbonForm")
            End Try

            ' The wait cursor is cleared only after the security check passes and the designer has
            ' been attempted. The refusal path returns before this line.
            Cursor.Current = Cursors.Default

        Catch ex As Exception
            LogError.Write(ex, "TemplateOpenWithReportDesigner: " & DocumentNameAndPath)
        End Try
    End Sub

    Public Shared Sub TemplateOpenWithWord(ByVal DocumentNameAndPath As String)
        Try
            DocumentOpenWithWord(DocumentNameAndPath)

        Catch ex As Exception
            LogError.Write(ex, "TemplateOpenWithWord: " & DocumentNameAndPath)
        End Try
    End Sub

    Public Shared Sub DocumentOpenWithWord(ByVal DocumentNameAndPath As String)
        Try
            ' The test ignores case. Only .ADT files are opened through Word automation, and every
            ' other file is shell-opened with its associated program.
            If Not DocumentNameAndPath.ToString.ToUpper.EndsWith(".ADT") Then
                System.Diagnostics.Process.Start(DocumentNameAndPath)
                Return
            End If

            Dim wordApp As Object
            ' A running Word instance is reused, so the document opens in the user's existing
            ' window rather than in a second Word process.
            If DocEngine.IsWordRunning() Then
                wordApp = GetObject(, "Word.Application") 'Actually gets handle on a running instance of word
                wordApp.Visible = True
                wordApp.Documents.Open(DocumentNameAndPath) 'Open new documents

                'turn visibility on incase it's off and bring to the foreground
                wordApp.WindowState = 1 'wdWindowStateNormal
                wordApp.Activate()
                wordApp = Nothing
            Else
                ' With no Word running, a new instance is created late-bound and made visible
                ' before opening, because an automation-created Word starts hidden.
                wordApp = CreateObject("Word.Application") 'Create a new instance of word
                wordApp.Visible = True
                wordApp.Documents.Open(DocumentNameAndPath)
                ' Setting the reference to Nothing only drops this COM handle, and Word stays open
                ' with the document.
                wordApp = Nothing
            End If

        Catch ex1 As System.Runtime.InteropServices.COMException
            ' COM failures, such as Word not being installed or not registered, are shown to the
            ' user. All other exceptions are only logged.
            MessageBox.Show("Error getting Word Application: " + ex1.Message, "GetObject:InteropServices COMException", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

        Catch ex As Exception
            LogError.Write(ex, "OpenDocumentWithWord: " & DocumentNameAndPath)
        End Try
    End Sub

    'User HTML WYSIWYG File Editor
    Public Shared Sub DocumentOpenWithHTMLEditor(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal DocumentNameAndPath As String, ByVal cContact As Contact, ByVal sTableName As String, ByVal Preferences As PreferencesDataSet)
        Try
            ' ShowDialog is modal, so this call blocks until the HTML editor is closed.
            Dim frm As New frmHTMLEditor(HostApplication, HostFramework, DocumentNameAndPath, cContact, sTableName, Preferences)
            frm.ShowDialog()

        Catch ex As Exception
            LogError.Write(ex, "OpenDocumentWithWord: " & DocumentNameAndPath)
        End Try
    End Sub

#End Region

    'Word
    Public Function MergeTemplate(ByVal sTemplate As String, ByVal sTempFilePath As String, ByVal sTempFileName As String, ByVal sTempFileExtension As String, ByVal PreferencesPrint As PreferencesDataSet, ByVal lMergeFields As Boolean) As String
        ' This overload passes no Word instance, turns off automatic table expansion, and turns on
        ' RTF saving and the progress bar.
        Return MergeTemplate(Nothing, sTemplate, sTempFilePath, sTempFileName, sTempFileExtension, False, PreferencesPrint, lMergeFields, True, True)
    End Function

    Public Function MergeTemplate(oWord As Object, ByVal sTemplate As String, ByVal sTempFilePath As String, ByVal sTempFileName As String, ByVal sTempFileExtension As String, AutoExpandWordTable As Boolean, ByVal PreferencesPrint As PreferencesDataSet, ByVal lMergeFields As Boolean) As String
        ' This overload keeps the caller's Word object and table setting, and turns on RTF saving
        ' and the progress bar.
        Return MergeTemplate(oWord, sTemplate, sTempFilePath, sTempFileName, sTempFileExtension, AutoExpandWordTable, PreferencesPrint, lMergeFields, True, True)
    End Function

    Public Function MergeTemplate(oWord As Object, ByVal sTemplate As String, ByVal sTempFilePath As String, ByVal sTempFileName As String, ByVal sTempFileExtension As String, AutoExpandWordTable As Boolean, ByVal PreferencesPrint As PreferencesDataSet, ByVal lMergeFields As Boolean, ByVal SaveRTF As Boolean, ShowProgressBar As Boolean) As String
        Try
            ' With ACT!'s word processor the user's default, the template merges in the text control (015's MergeTemplate).
            Dim sDefaultWordProcessor As String = HostFramework.Preferences.UserPreferences.GetStringValue("General/DefaultWordProcessor")
            ' Only the exact preference values "ACT! Word Processor" or "ACT" choose the Act!
            ' merge, and any other value, including an empty one, goes to Word. The Act! merge
            ' receives none of the Word-only arguments.
            If sDefaultWordProcessor = "ACT! Word Processor" Or sDefaultWordProcessor = "ACT" Then
                Dim mergeACT As String = MergeTemplateACT(sTemplate, sTempFilePath, sTempFileName, sTempFileExtension, PreferencesPrint)
                ProgressBarClose()
                Return mergeACT
            End If
            Dim mergeTempl As String = MergeTemplateWORD(oWord, sTemplate, sTempFilePath, sTempFileName, sTempFileExtension, AutoExpandWordTable, PreferencesPrint, lMergeFields, SaveRTF, ShowProgressBar)
            ProgressBarClose()
            Return mergeTempl
        Catch ex As Exception
            ' The progress bar is closed on success in either branch and on failure. The bare
            ' Throw passes the original exception to the caller with its stack trace intact.
            ProgressBarClose()
            Throw
        End Try
    End Function

    Public Function MergeTemplateWORD(ByVal TemplatePath As String, ByVal SaveAsFilePath As String, ByVal SaveAsFileName As String, ByVal SaveAsFileExt As String, ByVal PreferencesPrint As PreferencesDataSet, ByVal lMergeFields As Boolean) As String
        ' Defaults to no Word instance and no table expansion, then goes through the
        ' eight-argument overload.
        Return MergeTemplateWORD(Nothing, TemplatePath, SaveAsFilePath, SaveAsFileName, SaveAsFileExt, False, PreferencesPrint, lMergeFields)
    End Function

    ''' <summary>
    ''' Merge Template to Document and open on screen!
    ''' </summary>
    Public Function MergeTemplateWORD(ByVal oWord As Object, ByVal TemplatePath As String, ByVal SaveAsFilePath As String, ByVal SaveAsFileName As String, ByVal SaveAsFileExt As String, AutoExpandWordTable As Boolean, ByVal PreferencesPrint As PreferencesDataSet, ByVal lMergeFields As Boolean) As String
        ' Turns on RTF saving and the progress bar and passes everything else to the ten-argument
        ' MergeTemplateWORD.
        Return MergeTemplateWORD(oWord, TemplatePath, SaveAsFilePath, SaveAsFileName, SaveAsFileExt, AutoExpandWordTable, PreferencesPrint, lMergeFields, True, True)
    End Function

End Class
