' Attaches files to history records, sends or drafts e-mail to a contact through the Act! UI
' e-mail manager, and creates and opens documents, choosing by file extension between the frmMain
' editor form, Word automation and the shell. MergeTemplate reads the user's default word
' processor preference and hands off to MergeTemplateACT or MergeTemplateWORD, closing the
' progress bar either way. MergeTemplateACT copies the template, loads the copy into the shared
' _TextControl1, fills each text field with data for Entity and saves the result in the format
' named by the target extension. It also stores its load settings in TemplateLoadSettings, which
' every frmMain opened here copies in, and sets EmailSubjectLine. Most failures are written to
' LogError rather than rethrown.
Imports Act.Framework
Imports Act.Framework.Global
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes
Imports Act.Framework.CustomEntities
Imports Act.Framework.MutableEntities
Imports System.Runtime.InteropServices.Marshal
Imports System.Runtime.InteropServices
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports TXTextControl


Partial Public Class MergeDocuments

    'Web Note
    'Merge Script needs to have Namespace at top in Web

#Region " Attachment Procedures "

    ''' <summary>
    ''' Creates one history-mate attachment, then records a single history against whichever of the
    ''' entity's contact, group and company lists the flags ask for; a list not requested, or
    ''' returned as Nothing, stays Nothing. Returns the attachment, or Nothing if any step throws.
    ''' </summary>
    Public Function DocumentAttach(ByVal HostFramework As Act.Framework.ActFramework, ByVal cEntity As Gallanex.Common.Classes.CustomSubEntityGallanex, ByVal lAttachtoContactList As Boolean, ByVal lAttachtoGroupList As Boolean, ByVal lAttachtoCompanyList As Boolean, ByVal sDocumentName As String, ByVal sDisplayName As String) As Act.Framework.SupplementalFiles.Attachment

        Try

            Dim oAttach As Act.Framework.SupplementalFiles.Attachment
            ' The attachment is made first so that its FileName and the attachment itself can be
            ' passed into the history below.
            oAttach = HostFramework.SupplementalFileManager.CreateAttachment(SupplementalFiles.AttachmentMate.History, sDocumentName, sDisplayName, False)

            Dim oContactList As Act.Framework.Contacts.ContactList = Nothing
            If lAttachtoContactList Then
                ' Each getter is called with Nothing, and its list is kept only when the result is
                ' not Nothing.
                If cEntity.GetContacts(Nothing) IsNot Nothing Then
                    oContactList = cEntity.GetContacts(Nothing)
                End If
            End If
            Dim oGroupList As Act.Framework.Groups.GroupList = Nothing
            If lAttachtoGroupList Then
                If cEntity.GetGroups(Nothing) IsNot Nothing Then
                    oGroupList = cEntity.GetGroups(Nothing)
                End If
            End If
            Dim oCompanyList As Act.Framework.Companies.CompanyList = Nothing
            If lAttachtoCompanyList Then
                If cEntity.GetCompanies(Nothing) IsNot Nothing Then
                    oCompanyList = cEntity.GetCompanies(Nothing)
                End If
            End If

            ' Start and end times are both the current time, the history type is
            ' SystemHistoryType.All, and the current user's own record ID fills both user
            ' arguments.
            HostFramework.Histories.CreateHistory(oContactList, oGroupList, oCompanyList, Guid.Empty, New Act.Framework.Histories.HistoryType(Act.Framework.Histories.SystemHistoryType.All), False, Date.Now, Date.Now, oAttach.FileName, "Details", oAttach, HostFramework.Contacts.GetMyRecord.ID, HostFramework.Contacts.GetMyRecord.ID)

            Return oAttach

        Catch ex As Exception
            ' Every failure is logged under this one tag, and the function then returns Nothing.
            LogError.Write(ex, "MergeTemplate:AttachDocument:" & "Company")
        End Try


    End Function

#End Region
#Region " Email Funcions "

    ''' <summary>
    ''' With lPreview set, a draft is opened with history type Draft and without the subject;
    ''' otherwise the message is sent at once. A missing contact is logged and nothing is sent.
    ''' </summary>
    Public Sub DocumentEmail(ByVal cContact As Contacts.Contact, ByVal sMessageBody As String, ByVal sEmailSubject As String, _
        ByVal lCreateHistory As Boolean, ByVal lReturnReceipt As Boolean, ByVal sAttachments As String, ByVal lPreview As Boolean)

        Try
            If cContact Is Nothing Then
                LogError.Write(New Exception("EmailDocument: Contact can not be empty"), "EmailDocument: Contact can not be empty")
                Exit Sub
            End If
            Dim oCollection As New System.Collections.Specialized.StringCollection()
            ' VB string equality treats Nothing as "", so a Nothing or empty sAttachments both
            ' pass Nothing instead of a collection; any other value becomes a single entry, e.g.
            ' "C:\a.pdf" gives a one-item collection.
            If sAttachments = String.Empty Then
                oCollection = Nothing
            Else
                oCollection.Add(sAttachments)
            End If
            If lPreview Then
                ACTAPP.UIEmailManager.CreateEmailDraft(cContact, sMessageBody, True, Act.Framework.Preferences.Enums.EmailCreateHistoryType.Draft, lReturnReceipt, False, oCollection)
            Else
                ' The Boolean is converted straight to the enum, so True gives -1 and False gives
                ' 0, and lCreateHistory selects whichever members have those values.
                ACTAPP.UIEmailManager.SendEmailToContact(cContact, sMessageBody, sEmailSubject, CType(lCreateHistory, Act.Framework.Preferences.Enums.EmailCreateHistoryType), lReturnReceipt, False, oCollection)
            End If
        Catch ex As Exception
            LogError.Write(ex, "MergeTemplate:EmailDocument")
        End Try

    End Sub

    ''' <summary>
    ''' Always opens a draft with history type Draft, whatever lPreview holds, and builds the
    ''' attachment collection the same way as DocumentEmail.
    ''' </summary>
    Public Sub DocumentEmailDraft(ByVal cContact As Contacts.Contact, ByVal sMessageBody As String, ByVal sEmailSubject As String, _
        ByVal lCreateHistory As Boolean, ByVal lReturnReceipt As Boolean, ByVal sAttachments As String, ByVal lPreview As Boolean)

        Try
            If cContact Is Nothing Then
                LogError.Write(New Exception("EmailDocument: Contact can not be empty"), "EmailDocument: Contact can not be empty")
                Exit Sub
            End If
            Dim oCollection As New System.Collections.Specialized.StringCollection()
            If sAttachments = String.Empty Then
                oCollection = Nothing
            Else
                oCollection.Add(sAttachments)
            End If
            ACTAPP.UIEmailManager.CreateEmailDraft(cContact, sMessageBody, True, Act.Framework.Preferences.Enums.EmailCreateHistoryType.Draft, lReturnReceipt, False, oCollection)
        Catch ex As Exception
            LogError.Write(ex, "MergeTemplate:EmailDocument")
        End Try

    End Sub

    ''' <summary>
    ''' Opens a draft using only the contact and body, leaving every other setting to the
    ''' framework's own defaults.
    ''' </summary>
    Public Sub DocumentEmailDraft(ByVal cContact As Contacts.Contact, ByVal sMessageBody As String)

        Try
            If cContact Is Nothing Then
                LogError.Write(New Exception("EmailDocument: Contact can not be empty"), "EmailDocument: Contact can not be empty")
                Exit Sub
            End If
            ACTAPP.UIEmailManager.CreateEmailDraft(cContact, sMessageBody)
        Catch ex As Exception
            LogError.Write(ex, "MergeTemplate:EmailDocument")
        End Try

    End Sub

#End Region
#Region " Document Create and Open "
    ''' <summary>
    ''' The extension is taken from the last dot, so "C:\Out\letter.rtf" gives ".RTF", and a path
    ''' with no dot makes Substring(-1) throw, which returns "". For .WPA and .TPL the file is built
    ''' through DocumentCreateWithVerb and the function falls through to return "". For .DOC, .RTF
    ''' and .ADT an empty file is written and its path returned; any other extension returns "".
    ''' </summary>
    Public Function DocumentCreate(ByVal DocumentNameAndPath As String, ByVal cContact As Contacts.Contact, ByVal lOpenDocument As Boolean, ByVal lHideActFields As Boolean, ByVal sTableName As String) As Object

        Dim sFileExtension As String

        Try

            sFileExtension = DocumentNameAndPath.Substring(DocumentNameAndPath.LastIndexOf("."))
            Select Case sFileExtension.ToUpper
                Case ".WPA", ".TPL"
                    'Opening a document. Start TXTextControl in ACT!
                    DocumentCreateWithVerb(DocumentNameAndPath, cContact, Nothing, lOpenDocument, lHideActFields, sTableName)
                Case ".DOC", ".RTF", ".ADT"
                    'Document is Word or RTF format. Use Word.
                    Dim objStream As System.IO.FileStream
                    Dim objWriter As System.IO.StreamWriter
                    ' FileMode.Create truncates an existing file, and the writer is closed without
                    ' writing, so the result is always a zero-length file.
                    objStream = New System.IO.FileStream(DocumentNameAndPath, IO.FileMode.Create, System.IO.FileAccess.Write)
                    objWriter = New System.IO.StreamWriter(objStream)
                    objWriter.Close()
                    Return DocumentNameAndPath

                Case Else
                    Return ""

            End Select

        Catch ex As Exception
            Return ""
        End Try

        Return ""

    End Function

    ''' <summary>
    ''' Has no Try, so a path without a dot throws to the caller. .WPA and .TPL open in frmMain
    ''' against the Contact table, .DOC, .RTF and .ADT go to DocumentOpenWithWord, and anything else
    ''' goes to the shell.
    ''' </summary>
    Public Shared Sub DocumentOpen(ByVal DocumentNameAndPath As String, ByVal cContact As Contacts.Contact)

        Dim sFileExtension As String
        sFileExtension = DocumentNameAndPath.Substring(DocumentNameAndPath.LastIndexOf("."))
        Select Case sFileExtension.ToUpper
            Case ".WPA", ".TPL"
                'Opening a document. Start TXTextControl in ACT!
                DocumentOpenWithVerb(DocumentNameAndPath, cContact)
            Case ".DOC", ".RTF", ".ADT"
                'Document is Word or RTF format. Use Word.
                DocumentOpenWithWord(DocumentNameAndPath)

            Case Else
                'Start Word with the template name.
                Process.Start(DocumentNameAndPath)
        End Select

    End Sub

    ''' <summary>
    ''' Builds an editor form for the contact and table, copies in TemplateLoadSettings from the
    ''' last MergeTemplateACT load, creates the file, and shows it only when lOpenDocument is True.
    ''' </summary>
    Public Shared Sub DocumentCreateWithVerb(ByVal DocumentNameAndPath As String, ByVal cContact As Contacts.Contact, ByVal StreamType As TXTextControl.StreamType, _
    ByVal lOpenDocument As Boolean, ByVal lHideActFields As Boolean, ByVal sTableName As String)
        'Added option to create TPL, WPA, or Text. If nothing is passed by default it uses TPL

        Try
            If DocumentNameAndPath IsNot String.Empty Then
                Dim frmEngine As New frmMain(ACTAPP, lHideActFields, cContact, sTableName)
                frmEngine.TemplateLoadSettings = TemplateLoadSettings
                ' An enum compared with Nothing is compared with 0, so a zero StreamType,
                ' including the Nothing sent by DocumentCreate, saves as InternalFormat.
                If StreamType <> Nothing Then
                    frmEngine.FileCreate(DocumentNameAndPath, StreamType)
                Else
                    frmEngine.FileCreate(DocumentNameAndPath, TXTextControl.StreamType.InternalFormat)
                End If
                ' When lOpenDocument is False the file is still created but the form is never
                ' shown.
                If lOpenDocument = True Then frmEngine.ShowDialog(DocumentNameAndPath, False)
            End If
        Catch ex As System.Exception
            LogError.Write(ex, "OpenDocumentWithVerb: " & DocumentNameAndPath)
        End Try

    End Sub


    ''' <summary>
    ''' Opens the path in the editor with Act fields not hidden, and passes True as the second
    ''' ShowDialog argument where the document-opening methods pass False.
    ''' </summary>
    Public Shared Sub TemplateOpenWithVerb(ByVal DocumentNameAndPath As String, ByVal cContact As Contacts.Contact, ByVal sTableName As String)

        Try
            If DocumentNameAndPath IsNot String.Empty Then
                Dim frmEngine As New frmMain(ACTAPP, False, cContact, sTableName)
                frmEngine.TemplateLoadSettings = TemplateLoadSettings
                frmEngine.ShowDialog(DocumentNameAndPath, True)
            End If
        Catch ex As System.Exception
            LogError.Write(ex, "TemplateOpenWithVerb: " & DocumentNameAndPath)
        End Try

    End Sub

    ''' <summary>
    ''' DocumentOpenWithWord already catches its own errors, so this handler logs only what escapes
    ''' it.
    ''' </summary>
    Public Shared Sub TemplateOpenWithWord(ByVal DocumentNameAndPath As String)

        Try
            DocumentOpenWithWord(DocumentNameAndPath)
        Catch ex As System.Exception
            LogError.Write(ex, "TemplateOpenWithWord: " & DocumentNameAndPath)
        End Try

    End Sub

    ''' <summary>
    ''' Fixes the default table to "Contact" and always hides Act fields.
    ''' </summary>
    Public Shared Sub DocumentOpenWithVerb(ByVal DocumentNameAndPath As String, ByVal cContact As Contacts.Contact)

        Try
            If DocumentNameAndPath IsNot String.Empty Then
                Dim frmEngine As New frmMain(ACTAPP, True, cContact, "Contact")
                frmEngine.TemplateLoadSettings = TemplateLoadSettings

                frmEngine.ShowDialog(DocumentNameAndPath, False)
            End If
        Catch ex As System.Exception
            LogError.Write(ex, "OpenDocumentWithVerb: " & DocumentNameAndPath)
        End Try
    End Sub

    ''' <summary>
    ''' Same as the two-argument overload, except that the caller chooses the default table.
    ''' </summary>
    Public Shared Sub DocumentOpenWithVerb(ByVal DocumentNameAndPath As String, ByVal cContact As Contacts.Contact, ByVal sDefaultTableName As String)

        Try
            If DocumentNameAndPath IsNot String.Empty Then
                Dim frmEngine As New frmMain(ACTAPP, True, cContact, sDefaultTableName)
                frmEngine.TemplateLoadSettings = TemplateLoadSettings

                frmEngine.ShowDialog(DocumentNameAndPath, False)
            End If
        Catch ex As System.Exception
            LogError.Write(ex, "OpenDocumentWithVerb: " & DocumentNameAndPath)
        End Try
    End Sub

    ''' <summary>
    ''' Files not ending in .ADT (checked case-insensitively) open with their shell association.
    ''' .ADT files open through late-bound Word automation, which attaches to a running Word when
    ''' IsWordRunning reports one and otherwise starts a new instance. A COMException is shown to
    ''' the user, and any other error is logged.
    ''' </summary>
    Public Shared Sub DocumentOpenWithWord(ByVal DocumentNameAndPath As String)

        Try
            If DocumentNameAndPath.ToString.ToUpper.EndsWith(".ADT") = False Then
                Process.Start(DocumentNameAndPath)
            Else
                Dim MyWord As Object
                If IsWordRunning() Then
                    MyWord = GetObject(, "Word.Application")
                    MyWord.Visible = True            ' Make Word visible (optional).
                    MyWord.Documents.Open(DocumentNameAndPath)
                    MyWord.WindowState = 1
                    MyWord.Activate()
                    ' Only the managed reference is dropped; Word itself stays open and visible
                    ' with the document loaded.
                    MyWord = Nothing                   ' Release the reference.
                Else
                    MyWord = CreateObject("Word.Application")
                    MyWord.Visible = True            ' Make Word visible (optional).
                    MyWord.Documents.Open(DocumentNameAndPath)
                    MyWord = Nothing                   ' Release the reference.
                End If
            End If

        Catch x As System.Runtime.InteropServices.COMException

            MessageBox.Show("Microsoft Word failed to respond. Windows returned this error: " & x.Message & " Please reboot your PC and try again.", AssemblyInfo.Product, MessageBoxButtons.OK, MessageBoxIcon.Error)

        Catch ex As System.Exception
            LogError.Write(ex, "OpenDocumentWithWord: " & DocumentNameAndPath)
        End Try

    End Sub

#End Region
    ''' <summary>
    ''' Same as the full overload with AutoExpandWordTable set to False.
    ''' </summary>
    Public Function MergeTemplate(ByVal HostFramework As Act.Framework.ActFramework, ByVal sTemplate As String, ByVal sTempFilePath As String, ByVal sTempFileName As String, ByVal sTempFileExtension As String) As String
        Return MergeTemplate(HostFramework, sTemplate, sTempFilePath, sTempFileName, sTempFileExtension, False)
    End Function
    ''' <summary>
    ''' Only the exact preference strings "ACT! Word Processor" or "ACT" choose the Act path; any
    ''' other value, including an empty one, goes to Word, which is the only path that uses
    ''' AutoExpandWordTable. The progress bar is closed on success and on failure, and String.Empty
    ''' is returned after a logged error.
    ''' </summary>
    Public Function MergeTemplate(ByVal HostFramework As Act.Framework.ActFramework, ByVal sTemplate As String, ByVal sTempFilePath As String, ByVal sTempFileName As String, ByVal sTempFileExtension As String, ByVal AutoExpandWordTable As Boolean) As String

        Try
            Dim sWordProcessor As String
            sWordProcessor = HostFramework.Preferences.UserPreferences.GetStringValue("General/DefaultWordProcessor")
            Dim sFileName As String = String.Empty
            If sWordProcessor = "ACT! Word Processor" Or sWordProcessor = "ACT" Then
                sFileName = MergeTemplateACT(sTemplate, sTempFilePath, sTempFileName, sTempFileExtension)
            Else
                sFileName = MergeTemplateWORD(sTemplate, sTempFilePath, sTempFileName, sTempFileExtension, AutoExpandWordTable)
            End If
            ProgressBarClose()
            Return sFileName
        Catch ex As Exception
            ProgressBarClose()
            LogError.Write(ex, "MergeTemplate")
        End Try

        Return String.Empty

    End Function

    ''' <summary>
    ''' The load type comes from the template's extension and the save type from SaveAsFileExt, and
    ''' unknown extensions on either side fall back to InternalFormat. For example, "Letter.tpl"
    ''' with path "C:\Temp\", name "Out" and ".pdf" is copied to C:\Temp\Out.tpl, loaded as
    ''' InternalFormat, saved to C:\Temp\Out.pdf as AdobePDF, and that path is returned.
    ''' </summary>
    Public Function MergeTemplateACT(ByVal TemplateNameAndPath As String, ByVal SaveAsFilePath As String, ByVal SaveAsFileName As String, ByVal SaveAsFileExt As String) As String

        Try

            ' The progress form is optional; when it exists it is reset to zero and shown before
            ' loading.
            If Not _Progress Is Nothing Then
                _Progress.ProgressBar1.Value = 0
                _Progress.Show()
            End If

            Dim sLoadFileExtension As String
            Dim eLoadSaveFileType As TXTextControl.StreamType
            ' A template path with no dot throws here and ends in the logged-error branch, which
            ' returns String.Empty.
            sLoadFileExtension = TemplateNameAndPath.Substring(TemplateNameAndPath.LastIndexOf("."))
            Select Case sLoadFileExtension.ToUpper
                Case ".PDF"
                    eLoadSaveFileType = TXTextControl.StreamType.AdobePDF
                Case ".HTM"
                    eLoadSaveFileType = TXTextControl.StreamType.HTMLFormat
                Case ".TPL"
                    eLoadSaveFileType = TXTextControl.StreamType.InternalFormat
                Case ".WPA"
                    eLoadSaveFileType = TXTextControl.StreamType.InternalFormat
                Case ".TXT"
                    eLoadSaveFileType = TXTextControl.StreamType.PlainText
                Case ".DOC"
                    eLoadSaveFileType = TXTextControl.StreamType.MSWord
                Case ".RTF"
                    eLoadSaveFileType = TXTextControl.StreamType.RichTextFormat
                Case ".XML"
                    eLoadSaveFileType = TXTextControl.StreamType.XMLFormat
                Case Else
                    eLoadSaveFileType = TXTextControl.StreamType.InternalFormat
            End Select

            Dim sSaveFileExtension As String
            Dim eSaveAsFileType As TXTextControl.StreamType
            ' SaveAsFileExt is matched whole, not cut at a dot, so it must include the leading
            ' dot; for example, "pdf" matches no case and saves as InternalFormat.
            sSaveFileExtension = SaveAsFileExt.ToUpper
            Select Case sSaveFileExtension
                Case ".PDF"
                    eSaveAsFileType = TXTextControl.StreamType.AdobePDF
                Case ".HTM"
                    eSaveAsFileType = TXTextControl.StreamType.HTMLFormat
                Case ".TPL"
                    eSaveAsFileType = TXTextControl.StreamType.InternalFormat
                Case ".WPA"
                    eSaveAsFileType = TXTextControl.StreamType.InternalFormat
                Case ".TXT"
                    eSaveAsFileType = TXTextControl.StreamType.PlainText
                Case ".DOC"
                    eSaveAsFileType = TXTextControl.StreamType.MSWord
                Case ".RTF"
                    eSaveAsFileType = TXTextControl.StreamType.RichTextFormat
                Case ".XML"
                    eSaveAsFileType = TXTextControl.StreamType.XMLFormat
                Case Else
                    eSaveAsFileType = TXTextControl.StreamType.InternalFormat
            End Select


            Dim ACTField As TXTextControl.TextField
            Dim sTempFile As String

            If System.IO.File.Exists(TemplateNameAndPath) = True Then
                ' The path parts are simply joined, so SaveAsFilePath needs its trailing
                ' separator. The copy keeps the template's extension and overwrites any file
                ' already there, and only the copy is loaded, so the template itself is never
                ' changed.
                sTempFile = SaveAsFilePath & SaveAsFileName & TemplateNameAndPath.Substring(TemplateNameAndPath.LastIndexOf("."))
                System.IO.File.Copy(TemplateNameAndPath, sTempFile, True)

                'Load the file (Template or Document) into TextControl
                _TextControl1.Load(sTempFile, eLoadSaveFileType, _LoadSettings)
                ' Kept so that editor forms opened later by this class load with the same
                ' settings.
                TemplateLoadSettings = _LoadSettings
            Else
                ' A missing template stops before any merge and returns String.Empty, and the
                ' progress form stays open until MergeTemplate closes it.
                MessageBox.Show("The template is missing: " & TemplateNameAndPath, "Template Missing", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly, False)
                Return String.Empty
            End If


            If Not _Progress Is Nothing Then
                ' The maximum is set to the field count so that one PerformStep per field fills
                ' the bar.
                _Progress.ProgressBar1.Maximum = _TextControl1.TextFields.Count
            End If
            'Loop through all fields and convert ACT! Field to Data
            For Each ACTField In _TextControl1.TextFields
                If Not _Progress Is Nothing Then _Progress.ProgressBar1.PerformStep()
                ' Each field's name and current text go to MergeACTField with Entity, and the
                ' result, converted by CStr, replaces the field text.
                ACTField.Text = CStr(MergeACTField(ACTField.Name, ACTField.Text, Entity))
            Next

            'Look for the Document Target that contains 'ACTEmailSubjectLine'
            'If found, set EmailSubjectLine global variable to the document targets corresponding text field name
            For Each oDocumentTarget As TXTextControl.DocumentTarget In _TextControl1.DocumentTargets
                ' Only the first target with this exact name counts, and EmailSubjectLine takes
                ' that target's Name.
                If oDocumentTarget.TargetName = "ACTEmailSubjectLine" Then
                    EmailSubjectLine = oDocumentTarget.Name
                    Exit For
                End If
            Next

            'Call function to swap Variable Opportunity Line Items Tables
            If _TextControl1.Tables.GetItem(101) IsNot Nothing Then
                ' Runs only when the table lookup above finds a table.
                MergeACTVariableOpportunityLineItemsObject(_TextControl1)
            End If

            'Create New Save Settings Object and Save new file to disk


            Dim SaveSetting As New TXTextControl.SaveSettings()
            'Safe margins first in case doesn't work - test
            _TextControl1.PageMargins = _LoadSettings.PageMargins
            ' Margins are copied back from _LoadSettings just before this save, which uses new
            ' default SaveSettings and the type chosen from SaveAsFileExt.
            _TextControl1.Save(SaveAsFilePath & SaveAsFileName & SaveAsFileExt, eSaveAsFileType, SaveSetting)
            Return (SaveAsFilePath & SaveAsFileName & SaveAsFileExt)

        Catch ex As Exception
            ' Messages starting with "Could not merge:" are shown to the user, and Exit Function
            ' then returns Nothing rather than String.Empty. All other errors are logged and
            ' return String.Empty.
            If ex.Message.StartsWith("Could not merge:", StringComparison.Ordinal) Then
                System.Windows.Forms.MessageBox.Show(ex.Message, "Template error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Else
                LogError.Write(ex, "MergeTemplateACT")
                Return String.Empty
            End If
            Exit Function
        End Try

    End Function

    ''' <summary>
    ''' Calls the five-argument MergeTemplateWORD with AutoExpandWordTable set to False.
    ''' </summary>
    Public Function MergeTemplateWORD(ByVal TemplatePath As String, ByVal SaveAsFilePath As String, ByVal SaveAsFileName As String, ByVal SaveAsFileExt As String) As String
        Return MergeTemplateWORD(TemplatePath, SaveAsFilePath, SaveAsFileName, SaveAsFileExt, False)
    End Function

End Class
