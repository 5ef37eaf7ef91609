' Links merged documents to the host CRM. It records a file as a history attachment, emails
' documents to a contact, creates and opens documents, and fills in templates. A file's extension
' picks the handler. ".WPA" and ".TPL" open in the built-in text-control form (frmMain), ".DOC",
' ".RTF" and ".ADT" go to Word, and anything else goes to the shell. MergeTemplate chooses the
' built-in merge or the Word merge based on a user preference, then closes the progress bar.
' MergeTemplateACT stores its load settings in the shared TemplateLoadSettings, and every frmMain
' created here copies them before it is shown. Option Strict Off allows the late-bound Word calls
' and the CallByName call below.
Option Strict Off
Option Explicit On

Imports Word = Microsoft.Office.Interop.Word

Imports Act.Framework
Imports Act.Framework.SupplementalFiles
Imports Act.Framework.Files
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.Opportunities
Imports Act.Framework.Groups
Imports Act.Framework.Documents

Imports Gallanex.Common.Classes

Imports Gallanex.Common.Utilities

Imports System.Collections.ObjectModel
Imports System.Windows.Forms
Imports System.IO

Imports System.Drawing

Imports Act.UI
Imports System.Runtime.InteropServices

Imports PdfMetamorphosis

Imports TXTextControl

Imports System.Collections.Specialized


Partial Public Class MergeDocuments

#Region " Data Elements "

#End Region
#Region " Email / Attach / Open Document "

	''' <summary>
	''' Registers a file as a supplemental attachment and records a Regarding history that links it
	''' to the entity's related records. The attachment comes from the HostFramework parameter, but
	''' the history is written through Me.HostFramework. Returns the attachment, or Nothing when any
	''' step throws, because the Catch block falls off the end of the function.
	''' </summary>
	Public Function DocumentAttach( _
		ByVal HostFramework As ActFramework, _
		ByVal cEntity As CustomSubEntityGallanex, _
		ByVal lAttachtoContactList As Boolean, _
		ByVal lAttachtoGroupList As Boolean, _
		ByVal lAttachtoCompanyList As Boolean, _
		ByVal lAttachtoOpportunityList As Boolean, _
		ByVal sDocumentName As String, _
		ByVal sDisplayName As String) As Attachment

		Try
			'create a Document in the SupplementalFileManager
			Dim cAttachment As Attachment = HostFramework.SupplementalFileManager.CreateAttachment( _
			AttachmentMate.SupplementalFiles, _
			sDocumentName, _
			sDisplayName, _
			False)

#Region " Create Lists"
			' A list is set only when its flag is True and the entity returns a non-null list.
			' Otherwise it stays Nothing and is passed to CreateHistory as Nothing.
			Dim cContactList As ContactList = Nothing
			If lAttachtoContactList = True Then
				If cEntity.GetContacts(Nothing) IsNot Nothing Then
					cContactList = cEntity.GetContacts(Nothing)
				End If
			End If
			Dim cGroupList As GroupList = Nothing
			If lAttachtoGroupList = True Then
				If cEntity.GetGroups(Nothing) IsNot Nothing Then
					cGroupList = cEntity.GetGroups(Nothing)
				End If
			End If
			Dim cCompanyList As CompanyList = Nothing
			If lAttachtoCompanyList = True Then
				If cEntity.GetCompanies(Nothing) IsNot Nothing Then
					cCompanyList = cEntity.GetCompanies(Nothing)
				End If
			End If
			Dim cOpportunityList As OpportunityList = Nothing
			If lAttachtoOpportunityList = True Then
				If cEntity.GetOpportunities(Nothing) IsNot Nothing Then
					cOpportunityList = cEntity.GetOpportunities(Nothing)
				End If
			End If

#End Region

			' Start and end times are both "now", the attachment's file name is used as the
			' regarding text, and the current user's own record ID fills both user arguments.
			Me.HostFramework.Histories.CreateHistory( _
												cContactList, _
												cGroupList, _
												cCompanyList, _
												cOpportunityList, _
												Guid.Empty, _
												New Act.Framework.Histories.HistoryType(Act.Framework.Histories.SystemHistoryType.Regarding), _
												False, _
												DateTime.Now, _
												DateTime.Now, _
												cAttachment.FileName, _
												"Details", _
												cAttachment, _
												Me.HostFramework.Contacts.GetMyRecord.ID, _
												Me.HostFramework.Contacts.GetMyRecord.ID)

			'return the created Document
			Return cAttachment

		Catch ex As Exception
			' The error is logged and the caller receives Nothing instead of an attachment.
			LogError.Write(ex, "MergeTemplate:AttachDocument:Company")
		End Try
	End Function

	''' <summary>
	''' Same flow as DocumentAttach, but the history is tied only to the given opportunity, looked
	''' up by its ID. The history call is made through late binding instead of a typed call.
	''' </summary>
	Public Function OLDDocumentAttach( _
	ByVal HostFramework As ActFramework, _
	ByVal cOpportunity As Opportunity, _
	ByVal sDocumentName As String, _
	ByVal sDisplayName As String) As Attachment

		Try
			'create a Document in the SupplementalFileManager
			Dim cAttachment As Attachment = HostFramework.SupplementalFileManager.CreateAttachment( _
			AttachmentMate.SupplementalFiles, _
			sDocumentName, _
			sDisplayName, _
			False)

#Region " Create Lists"
			' These lists are declared but never assigned, so they reach the history call as
			' Nothing.
			Dim cCompanyList As CompanyList
			Dim cContactList As ContactList
			Dim cGroupList As GroupList
#End Region

			' The array order must match CreateHistory's parameter order exactly, because
			' CallByName passes the items positionally.
			Dim oArgs() As Object = {cContactList, cGroupList, cCompanyList, Gallanex.Common.Classes.Opportunities.GetOpportunityListByGuid(Me.HostFramework, cOpportunity.ID), Guid.Empty, _
		  New Act.Framework.Histories.HistoryType(Act.Framework.Histories.SystemHistoryType.Regarding), False, DateTime.Now, DateTime.Now, "Regarding", "details", cAttachment, Me.HostFramework.Contacts.GetMyRecord.ID, Me.HostFramework.Contacts.GetMyRecord.ID}


			' Late-bound invocation: an argument mismatch here surfaces only at run time as an
			' exception, which the Catch block below logs.
			CallByName(Me.HostFramework.Histories, "CreateHistory", CallType.Method, oArgs)


			'return the created Document
			Return cAttachment

		Catch ex As Exception
			LogError.Write(ex, "MergeTemplate:AttachDocument:Company")
		End Try
	End Function

	''' <summary>
	''' Emails a contact, either opening a draft when lPreview is True or sending directly. A
	''' Nothing contact is logged and the method returns without calling the email manager.
	''' </summary>
	Public Sub DocumentEmail( _
	ByVal HostApplication As ActApplication, _
		ByVal cContact As Contact, _
		ByVal sMessageBody As String, _
		ByVal sEmailSubject As String, _
		ByVal lCreateHistory As Boolean, _
		ByVal lReturnReceipt As Boolean, _
		ByVal sAttachments As String, _
		ByVal lPreview As Boolean)

		Try

			If cContact Is Nothing Then
				LogError.Write(New Exception("EmailDocument: Contact can not be empty"), "EmailDocument: Contact can not be empty")
				Exit Sub
			End If

			' A non-empty sAttachments becomes the single entry of the collection. An empty string
			' (and Nothing, which VB compares equal to String.Empty) passes Nothing, so no
			' attachment collection is handed over.
			Dim Attachments As New StringCollection

			If sAttachments = String.Empty Then
				Attachments = Nothing
			Else
				Attachments.Add(sAttachments)
			End If

			' Only the send branch passes lCreateHistory and the subject. The preview branch
			' builds its arguments from fixed values.
			If lPreview = True Then
				HostApplication.UIEmailManager.CreateEmailDraft(cContact, sMessageBody, CStr(True), CType(False, Act.Framework.Preferences.Enums.EmailCreateHistoryType), lReturnReceipt, False, Attachments)
			Else
				HostApplication.UIEmailManager.SendEmailToContact(cContact, sMessageBody, sEmailSubject, CType(lCreateHistory, Act.Framework.Preferences.Enums.EmailCreateHistoryType), lReturnReceipt, False, Attachments)
			End If

		Catch ex As Exception
			LogError.Write(ex, "MergeTemplate:EmailDocument")
		End Try
	End Sub

	''' <summary>
	''' Same argument checks as DocumentEmail, but it always opens a draft instead of sending.
	''' </summary>
	Public Sub DocumentEmailDraft( _
	ByVal HostApplication As ActApplication, _
		ByVal cContact As Contact, _
		ByVal sMessageBody As String, _
		ByVal sEmailSubject As String, _
		ByVal lCreateHistory As Boolean, _
		ByVal lReturnReceipt As Boolean, _
		ByVal sAttachments As String, _
		ByVal lPreview As Boolean)

		Try

			If cContact Is Nothing Then
				LogError.Write(New Exception("EmailDocument: Contact can not be empty"), "EmailDocument: Contact can not be empty")
				Exit Sub
			End If

			Dim Attachments As New StringCollection

			If sAttachments = String.Empty Then
				Attachments = Nothing
			Else
				Attachments.Add(sAttachments)
			End If

			HostApplication.UIEmailManager.CreateEmailDraft(cContact, sMessageBody, CStr(True), CType(False, Act.Framework.Preferences.Enums.EmailCreateHistoryType), lReturnReceipt, False, Attachments)

		Catch ex As Exception
			LogError.Write(ex, "MergeTemplate:EmailDocument")
		End Try
	End Sub

	''' <summary>
	''' Minimal overload: opens a draft for the contact with just the message body, relying on the
	''' email manager's defaults for everything else.
	''' </summary>
	Public Sub DocumentEmailDraft(ByVal HostApplication As ActApplication, ByVal cContact As Contact, ByVal sMessageBody As String)

		Try

			If cContact Is Nothing Then
				LogError.Write(New Exception("EmailDocument: Contact can not be empty"), "EmailDocument: Contact can not be empty")
				Exit Sub
			End If

			HostApplication.UIEmailManager.CreateEmailDraft(cContact, sMessageBody)

		Catch ex As Exception
			LogError.Write(ex, "MergeTemplate:EmailDocument")
		End Try
	End Sub

	''' <summary>
	''' For ".WPA"/".TPL", builds the document in the text-control form and returns "". For
	''' ".DOC"/".RTF"/".ADT", leaves an empty file at the path and returns that path. Any other
	''' extension, or any exception, also yields "".
	''' </summary>
	Public Function DocumentCreate(ByVal HostApplication As ActApplication, ByVal DocumentNameAndPath As String, ByVal cContact As Contact, ByVal lOpenDocument As Boolean, ByVal lHideActFields As Boolean, ByVal sTableName As String, ByVal Preferences As PreferencesDataSet) As Object
		Try
			' Takes everything from the last dot onward, e.g. "Letter.doc" gives ".doc",
			' upper-cased below to ".DOC". A path with no dot makes Substring(-1) throw, which the
			' Catch turns into "".
			Dim sDocExtension As String = DocumentNameAndPath.Substring(DocumentNameAndPath.LastIndexOf("."))

			Select Case sDocExtension.ToUpper
				' This branch does not return inside the Select, so it reaches the final Return ""
				' after the form work finishes.
				Case ".WPA", ".TPL"
					DocumentCreateWithVerb(HostApplication, DocumentNameAndPath, cContact, Nothing, lOpenDocument, lHideActFields, sTableName, Preferences)
				' FileMode.Create creates the file or truncates an existing one to zero bytes.
				' Closing the writer closes the underlying stream, so the file handle is released
				' before the path is returned.
				Case ".DOC", ".RTF", ".ADT"

					'this is to stop Word from continually prompting the user to submit an activation key
					Dim strStream As New IO.FileStream(DocumentNameAndPath, FileMode.Create, FileAccess.Write)
					Dim stwStream As New IO.StreamWriter(strStream)
					stwStream.Close()

					'Return created document path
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
	''' Opens a document with the handler its extension selects. Unlike DocumentCreate there is no
	''' Try, so a path without a dot throws to the caller.
	''' </summary>
	Public Shared Sub DocumentOpen(ByVal HostApplication As ActApplication, ByVal DocumentNameAndPath As String, ByVal cContact As Contact, ByVal Preferences As PreferencesDataSet)
		Dim sDocExtension As String = DocumentNameAndPath.Substring(DocumentNameAndPath.LastIndexOf("."))

		Select Case sDocExtension.ToUpper
			Case ".WPA", ".TPL"
				DocumentOpenWithVerb(HostApplication, DocumentNameAndPath, cContact, Preferences)
			Case ".DOC", ".RTF", ".ADT"
				DocumentOpenWithWord(DocumentNameAndPath)
			Case Else
				' Unknown extensions are handed to the shell, which opens them with the
				' application registered for that file type.
				System.Diagnostics.Process.Start(DocumentNameAndPath)
		End Select
	End Sub

	''' <summary>
	''' Creates a document at the given path through a new frmMain, then shows it modally only when
	''' lOpenDocument is True.
	''' </summary>
	Public Shared Sub DocumentCreateWithVerb(ByVal HostApplication As ActApplication, ByVal DocumentNameAndPath As String, ByVal cContact As Contact, ByVal StreamType As StreamType, ByVal lOpenDocument As Boolean, ByVal lHideActFields As Boolean, ByVal sTableName As String, ByVal Preferences As PreferencesDataSet)
		Try
			Dim MergeDocumentForm As frmMain

			If DocumentNameAndPath IsNot String.Empty Then
				MergeDocumentForm = New frmMain(HostApplication, lHideActFields, cContact, sTableName, Preferences)

				' Carries over the load settings recorded by the last built-in merge, so the form
				' loads with the template's original settings.
				MergeDocumentForm.TemplateLoadSettings = TemplateLoadSettings

				' Comparing an enum to Nothing tests for its zero value, so a StreamType of zero
				' (as DocumentCreate passes) falls back to InternalUnicodeFormat.
				If StreamType <> Nothing Then
					MergeDocumentForm.FileCreate(DocumentNameAndPath, StreamType)
				Else
					MergeDocumentForm.FileCreate(DocumentNameAndPath, TXTextControl.StreamType.InternalUnicodeFormat)
				End If
				If lOpenDocument = True Then
					MergeDocumentForm.ShowDialog(DocumentNameAndPath, False)
				End If
			End If

		Catch ex As Exception
			LogError.Write(ex, "OpenDocumentWithVerb: " & DocumentNameAndPath)
		End Try
	End Sub

	''' <summary>
	''' Opens a template for editing. Merge fields are not hidden, the caller chooses the default
	''' table, and True is the second ShowDialog argument, where the document openers pass False.
	''' </summary>
	Public Shared Sub TemplateOpenWithVerb(ByVal HostApplication As ActApplication, ByVal DocumentNameAndPath As String, ByVal cContact As Contact, ByVal sTableName As String, ByVal Preferences As PreferencesDataSet)
		Try
			Dim MergeDocumentForm As frmMain

			If DocumentNameAndPath IsNot String.Empty Then
				MergeDocumentForm = New frmMain(HostApplication, False, cContact, sTableName, Preferences)
				MergeDocumentForm.TemplateLoadSettings = TemplateLoadSettings
				MergeDocumentForm.ShowDialog(DocumentNameAndPath, True)
			End If

		Catch ex As Exception
			LogError.Write(ex, "TemplateOpenWithVerb: " & DocumentNameAndPath)
		End Try
	End Sub

	Public Shared Sub TemplateOpenWithWord(ByVal DocumentNameAndPath As String)
		Try
			DocumentOpenWithWord(DocumentNameAndPath)

		Catch ex As Exception
			LogError.Write(ex, "TemplateOpenWithWord: " & DocumentNameAndPath)
		End Try
	End Sub

	''' <summary>
	''' Opens an existing document with merge fields hidden and "Contact" as the default table name.
	''' </summary>
	Public Shared Sub DocumentOpenWithVerb(ByVal HostApplication As ActApplication, ByVal DocumentNameAndPath As String, ByVal cContact As Contact, ByVal Preferences As PreferencesDataSet)
		Try
			Dim MergeDocumentForm As frmMain

			If DocumentNameAndPath IsNot String.Empty Then
				MergeDocumentForm = New frmMain(HostApplication, True, cContact, "Contact", Preferences)
				MergeDocumentForm.TemplateLoadSettings = TemplateLoadSettings
				MergeDocumentForm.ShowDialog(DocumentNameAndPath, False)
			End If

		Catch ex As Exception
			LogError.Write(ex, "OpenDocumentWithVerb: " & DocumentNameAndPath)
		End Try
	End Sub

	''' <summary>
	''' Same as the overload above, except the caller supplies the default table name.
	''' </summary>
	Public Shared Sub DocumentOpenWithVerb(ByVal HostApplication As ActApplication, ByVal DocumentNameAndPath As String, ByVal cContact As Contact, ByVal sDefaultTableName As String, ByVal Preferences As PreferencesDataSet)
		Try
			Dim MergeDocumentForm As frmMain

			If DocumentNameAndPath IsNot String.Empty Then
				MergeDocumentForm = New frmMain(HostApplication, True, cContact, sDefaultTableName, Preferences)
				MergeDocumentForm.TemplateLoadSettings = TemplateLoadSettings
				MergeDocumentForm.ShowDialog(DocumentNameAndPath, False)
			End If

		Catch ex As Exception
			LogError.Write(ex, "OpenDocumentWithVerb: " & DocumentNameAndPath)
		End Try
	End Sub

	''' <summary>
	''' Only ".ADT" files are driven through Word automation. Every other path is opened by the
	''' shell's file association.
	''' </summary>
	Public Shared Sub DocumentOpenWithWord(ByVal DocumentNameAndPath As String)
		Try
			If Not DocumentNameAndPath.ToString.ToUpper.EndsWith(".ADT") Then
				System.Diagnostics.Process.Start(DocumentNameAndPath)
			Else
				' Reuses a running Word instance when one exists; otherwise CreateObject starts a
				' new one. Both objects are late-bound, so member errors appear only at run time.
				If IsWordRunning() = True Then
					' Get the running instance of Word.
					Dim appWrd1 As Object = GetObject(, "Word.Application")

					' Make instance visible; word is not visible when run through automation.
					appWrd1.Visible = True

					' Open a document.
					appWrd1.Documents.Open(DocumentNameAndPath)

					appWrd1.WindowState = 1
					appWrd1.Activate()

					' Clearing the local reference drops this method's hold on the Word object;
					' Word itself stays open and visible for the user.
					appWrd1 = Nothing
				Else
					' Start Word.
					Dim appWord As Object = CreateObject("Word.Application")

					' Make Word visible; word is not visible when run through automation.
					appWord.Visible = True

					' Open a document.
					appWord.Documents.Open(DocumentNameAndPath)

					appWord = Nothing
				End If
			End If

		Catch exCom As System.Runtime.InteropServices.COMException
			' COM failures talking to Word are shown to the user instead of being logged, while
			' all other exceptions are only logged.
			MessageBox.Show("Microsoft Word failed to respond. Windows returned this error: " & exCom.Message & " Please reboot your PC and try again.", AssemblyInfo.Product, MessageBoxButtons.OK, MessageBoxIcon.Error)
		Catch ex As Exception
			LogError.Write(ex, "OpenDocumentWithWord: " & DocumentNameAndPath)
		End Try
	End Sub

	''' <summary>
	''' Convenience overload that merges without automatic Word table expansion.
	''' </summary>
	Public Function MergeTemplate(ByVal sTemplate As String, ByVal sTempFilePath As String, ByVal sTempFileName As String, ByVal sTempFileExtension As String, ByVal PreferencesPrint As PreferencesDataSet) As String

		Return MergeTemplate(sTemplate, sTempFilePath, sTempFileName, sTempFileExtension, False, PreferencesPrint)

	End Function


	''' <summary>
	''' Routes the merge by the "General/DefaultWordProcessor" user preference and returns the
	''' merged file's path, or String.Empty on failure.
	''' </summary>
	Public Function MergeTemplate(ByVal sTemplate As String, ByVal sTempFilePath As String, ByVal sTempFileName As String, ByVal sTempFileExtension As String, ByVal AutoExpandWordTable As Boolean, ByVal PreferencesPrint As PreferencesDataSet) As String
		Try
			Dim sDefaultWordProcessor As String = HostFramework.Preferences.UserPreferences.GetStringValue("General/DefaultWordProcessor")
			Dim sProcessedTemplate As String = String.Empty
			' Only these two exact values select the built-in merge. Any other value, including an
			' unset preference, goes to the Word merge.
			If sDefaultWordProcessor = "ACT! Word Processor" Or sDefaultWordProcessor = "ACT" Then
				sProcessedTemplate = MergeTemplateACT(sTemplate, sTempFilePath, sTempFileName, sTempFileExtension, PreferencesPrint)
			Else
				sProcessedTemplate = MergeTemplateWORD(sTemplate, sTempFilePath, sTempFileName, sTempFileExtension, AutoExpandWordTable, PreferencesPrint)
			End If
			' The progress bar is closed both on success and in the Catch block, so it never stays
			' on screen after a merge attempt.
			ProgressBarClose()
			Return sProcessedTemplate
		Catch ex As System.Exception
			ProgressBarClose()
			LogError.Write(ex, "MergeTemplate")
			Return String.Empty
		End Try

	End Function

#End Region

	''' <summary>
	''' Merges a template with the built-in text control and saves the result as SaveAsFilePath
	''' &amp; SaveAsFileName &amp; SaveAsFileExt. The folder path must already end with a separator,
	''' because the three parts are joined without one. Returns that full path, or String.Empty if
	''' the template is missing or the merge fails.
	''' </summary>
	Public Function MergeTemplateACT(ByVal TemplateNameAndPath As String, ByVal SaveAsFilePath As String, ByVal SaveAsFileName As String, ByVal SaveAsFileExt As String, ByVal PreferencesPrint As PreferencesDataSet) As String

		Dim TextField As TextField
		Dim StreamType As StreamType
		Dim StreamTypeOrig As StreamType
		Dim saveSettings As SaveSettings
		Dim sTempFile As String
		Dim sDocExt As String
		Dim sNewDocExt As String

		Try

            If Not _Progress Is Nothing Then
                _Progress.ProgressBar1.Value = 0
                _Progress.Show()
            End If
			' The source format comes from the template's own extension, the target format from
			' SaveAsFileExt. For example, "Quote.tpl" merged with ".pdf" loads as
			' InternalUnicodeFormat and saves as AdobePDF.
			sDocExt = TemplateNameAndPath.Substring(TemplateNameAndPath.LastIndexOf("."))

			Select Case sDocExt.ToUpper
				Case ".PDF"
					StreamTypeOrig = StreamType.AdobePDF
				Case ".HTM"
					StreamTypeOrig = StreamType.HTMLFormat
				Case ".TPL"
					StreamTypeOrig = StreamType.InternalUnicodeFormat
				Case ".WPA"
					StreamTypeOrig = StreamType.InternalUnicodeFormat
				Case ".TXT"
					StreamTypeOrig = StreamType.PlainText
				Case ".DOC"
					StreamTypeOrig = StreamType.MSWord
				Case ".RTF"
					StreamTypeOrig = StreamType.RichTextFormat
				Case ".XML"
					StreamTypeOrig = StreamType.XMLFormat
				Case Else
					StreamTypeOrig = StreamType.InternalUnicodeFormat
			End Select

			' SaveAsFileExt must include its leading dot. Without it, a value such as "PDF" falls
			' to Case Else and the output is saved as InternalUnicodeFormat.
			sNewDocExt = SaveAsFileExt.ToUpper
			Select Case sNewDocExt
				Case ".PDF"
					StreamType = StreamType.AdobePDF
				Case ".HTM"
					StreamType = StreamType.HTMLFormat
				Case ".TPL"
					StreamType = StreamType.InternalUnicodeFormat
				Case ".WPA"
					StreamType = StreamType.InternalUnicodeFormat
				Case ".TXT"
					StreamType = StreamType.PlainText
				Case ".DOC"
					StreamType = StreamType.MSWord
				Case ".RTF"
					StreamType = StreamType.RichTextFormat
				Case ".XML"
					StreamType = StreamType.XMLFormat
				Case Else
					StreamType = StreamType.InternalUnicodeFormat
			End Select

			If System.IO.File.Exists(TemplateNameAndPath) Then
				' The template is copied next to the output, keeping the template's extension, and
				' that copy is loaded. Merging therefore never alters the template file, and an
				' older copy with the same name is overwritten.
				sTempFile = SaveAsFilePath & SaveAsFileName & TemplateNameAndPath.Substring(TemplateNameAndPath.LastIndexOf("."))
				System.IO.File.Copy(TemplateNameAndPath, sTempFile, True)
				' Loading fills _LoadSettings, which is then kept in the shared
				' TemplateLoadSettings and reused below for page margins.
				_TextControl1.Load(sTempFile, StreamTypeOrig, _LoadSettings)

                'set the template settings so that if we are showning this template it will load using the original template settings 
                TemplateLoadSettings = _LoadSettings
            Else
                MessageBox.Show("The template is missing: " & TemplateNameAndPath, "Template Missing", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly, False)
                Return (String.Empty)
            End If

            ' One progress step per text field: with 20 fields the maximum is 20 and each loop
            ' pass advances the bar by one.
            If Not _Progress Is Nothing Then _Progress.ProgressBar1.Maximum = _TextControl1.TextFields.Count

            For Each TextField In _TextControl1.TextFields
                If Not _Progress Is Nothing Then _Progress.ProgressBar1.PerformStep()
                ' Each field's text is replaced by the value MergeACTField resolves from the field
                ' name, its current text, the current entity and the print preferences.
                TextField.Text = MergeACTField(TextField.Name, TextField.Text, Me.Entity, PreferencesPrint)
            Next

            Dim DocumentTarget As DocumentTarget

            ' iterate through the collection
            For Each DocumentTarget In _TextControl1.DocumentTargets
                ' The first document target named "ACTEmailSubjectLine" supplies the email
                ' subject. Later matches are ignored, and if none is found EmailSubject keeps its
                ' previous value.
                If DocumentTarget.TargetName = "ACTEmailSubjectLine" Then
                    Me.EmailSubject = DocumentTarget.Name
                    Exit For
                End If
            Next

            ' The presence of a table with ID 101 triggers the opportunity line-item merge into
            ' that table.
            If Not _TextControl1.Tables.GetItem(101) Is Nothing Then
                MergeACTVariableOpportunityLineItemsObject(_TextControl1, PreferencesPrint)
            End If

            saveSettings = New SaveSettings

            'set the page margins
            _TextControl1.PageMargins = _LoadSettings.PageMargins

            ' The margins were reapplied from the load settings just before this save, so the
            ' output keeps the template's page layout.
            _TextControl1.Save((SaveAsFilePath & SaveAsFileName & SaveAsFileExt), StreamType, saveSettings)
            Return (SaveAsFilePath & SaveAsFileName & SaveAsFileExt)

        Catch ex As System.Exception
            ' Exceptions whose message starts with "Could not merge:" are shown to the user as
            ' template errors. All others are only logged. Both cases return String.Empty.
            If ex.Message.StartsWith("Could not merge:", StringComparison.Ordinal) Then
                MessageBox.Show(ex.Message, "Template error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Return String.Empty
            Else
                LogError.Write(ex, "MergeTemplateACT")
                Return String.Empty
            End If

        End Try
    End Function

End Class
