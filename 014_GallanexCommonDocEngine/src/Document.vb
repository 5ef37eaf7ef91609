' Turns merge templates into documents for contacts, opportunities, custom sub-entities and
' activities, then opens, attaches, emails, prints or faxes the result. Each full
' CreateFromTemplate method follows the same path. It makes sure DocEngine.Preferences exists,
' builds a MergeDocuments for the records in hand, picks an output extension and merges into the
' temp folder. It then optionally converts to PDF through ConvertToPDF, attaches, runs the chosen
' after-action, writes a history, and closes the progress bar and disposes the merger.
' ConvertToPDF returns Nothing on failure, and its callers stop on that value. Shorter overloads
' only fill in defaults and forward to the full ones, and several public methods only show an
' unsupported-feature message.
Imports Act.UI
Imports Act.Framework.Activities
Imports Act.Framework.Opportunities
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.Groups
Imports Act.Framework.SupplementalFiles
Imports Act.Framework.Histories
Imports Gallanex.Common.Classes
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Views
Imports Act.Framework.MutableEntities
Imports Act.Shared.Collections
Imports Act.Framework.CustomEntities
Imports Act.UI.List

''' <summary>
''' Holds only Shared methods, so it is used without an instance. The state it touches lives in
''' DocEngine.Preferences and in the MergeDocuments object each method creates.
''' </summary>
Public Class Document

	''' <summary>
	''' Merges a single string rather than a file: it builds a MergeDocuments for the contact and
	''' returns what MergeStringUsingBrackets produces from the text, using the given left and right
	''' bracket strings.
	''' </summary>
	Public Shared Function ContactMergeUsingBrackets(ByVal sRawTextString As String, ByVal LeftBracket As String, ByVal RightBracket As String, ByVal cContact As Contact) As String

		Dim mdocHTMLBody As New MergeDocuments(ACTFM, cContact)

		Return mdocHTMLBody.MergeStringUsingBrackets(sRawTextString, LeftBracket, RightBracket, cContact)

	End Function


	'Convert a RTF to PDF, return the path to the converted PDF file
	Public Shared Function ConvertToPDF(ByVal inFile As String, ByVal outFile As String) As String
		' Returns outFile only when the library reports code 0 and the file is on disk. Every
		' other path, including a caught exception, falls off the end and returns Nothing. The
		' CreateFromTemplate methods test for that Nothing to abort before attaching.
		Dim val As SautinSoft.PdfMetamorphosis
		Dim messageText As String
		Dim ex As Exception

		Try
			val = New SautinSoft.PdfMetamorphosis
			val.SetSerial("<PDF_METAMORPHOSIS_SERIAL>")
			'Convert RTF to PDF

			'Delete old PDF because library don't allow overwrite
			If System.IO.File.Exists(outFile) = True Then
				System.IO.File.Delete(outFile)
			End If

			' A file still present after the delete is only logged. The conversion is tried
			' anyway, and its result code decides the outcome.
			If System.IO.File.Exists(outFile) Then
				LogError.Write(New Exception("Create PDF error: "), "File exists: " + outFile + "'")
			End If

			'************************Convert************************
			Select Case val.RtfToPdfConvertFile(inFile, outFile)
				Case 0 ' Conversion ended success
					' Code 0 alone is not taken as success: the output file must also exist,
					' otherwise the failure is logged and Nothing is returned.
					If System.IO.File.Exists(outFile) Then
						Return outFile
					Else
						LogError.Write(New Exception("ConvertToPDF"), "ConvertToPDF: In File='" & inFile & "' Out File ='" & outFile & "'")
					End If

				Case 1 ' Cannot open RTF file
					LogError.Write(New Exception("ConvertToPDF: Cannot open RTF file"), "Can't open RTF file: " & inFile)
				Case 2 ' Cannot create PDF file
					LogError.Write(New Exception("ConvertToPDF: Cannot create PDF file"), "Can't create PDF file: " & outFile)
				' For any other code, the library's ErrorTrace supplies the message and stack
				' trace for the log when it is set.
				Case Else
					'Display error information
					If val.ErrorTrace IsNot Nothing Then
						messageText = val.ErrorTrace.Message
						LogError.Write(New Exception("ConvertToPDF: " & messageText), val.ErrorTrace.StackTrace)
					Else
						LogError.Write(New Exception("ConvertToPDF: error converting to PDF."), "not enough memory (error converting): " + inFile)
					End If
			End Select
		Catch ex
			' Exceptions are logged with both paths and not rethrown, so callers see the same
			' Nothing as for a failed result code.
			LogError.Write(ex, "ConvertToPDF: In File='" & inFile & "' Out File ='" & outFile & "'")
		End Try
	End Function

	Public Shared Sub OpportunityPrint(ByVal HostApplication As ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal cOpportunity As Opportunity, ByVal sDocumentName As String, ByVal Preferences As Preferences_OpportunityList)

		Try
			' Unlike the other entry points, this rebuilds DocEngine.Preferences on every call.
			' The folder is the Personal folder plus the assembly's Company and Description, each
			' followed by a backslash.
			DocEngine.Preferences = New PreferencesDataSet(Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\" & DocEngine.AssemblyInfo.Company & "\" & DocEngine.AssemblyInfo.Description & "\")

			'lPrint is passed to the Preview dialog on initial load and is modified by the dialog if the 
			'returned value is "True" indicating that the Main form should print (note - this is stupid 
			'but the objcontact.print on w/in the preview dialog "loses" focus and does not allow the same 
			'access as the objContact.Print here in the main form
			Dim lPrint As Boolean = True

			' Numbering is on only when the preference is exactly "TRUE". The user then picks the
			' next number first. Choosing one renames the document and stamps the opportunity
			' before the print dialog opens, while cancelling skips the print dialog entirely.
			If Preferences.GetValue("SeriesSwitch.Documents") = "TRUE" Then
				Dim f As New frmNextNumber(HostApplication, HostFramework, cOpportunity, Preferences)
				If f.ShowDialog = Windows.Forms.DialogResult.OK Then
					' sDocumentName is ByVal, so the chosen number only affects this call and not
					' the caller's variable.
					sDocumentName = f.SelectedNumber

					Dim FD As Act.Framework.MutableEntities.MutableEntityFieldDescriptor
					FD = Nothing
					' The field to stamp is named by the SeriesSwitch.Documents.IncrementField
					' preference. When no descriptor is found, the number is not stored, but
					' printing still goes ahead.
					FD = Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, Preferences.GetValue("SeriesSwitch.Documents.IncrementField"))
					If FD IsNot Nothing Then
						' A failure writing or saving the field is logged on its own, so the print
						' dialog below still opens.
						Try
							FD.SetValue(cOpportunity, sDocumentName)
							cOpportunity.Update()
						Catch ex As Exception
							LogError.Write(ex, "MergeDocument:StamppedFieldDescriptor")
						End Try
					End If

					Dim frmA As New frmDialogPrintv12(HostFramework, cOpportunity, sDocumentName, Preferences)
					frmA.ShowDialog()
				Else
					lPrint = False
				End If
			Else
				' Without numbering, the print dialog opens directly with the name the caller
				' passed.
				Dim frmA As New frmDialogPrintv12(HostFramework, cOpportunity, sDocumentName, Preferences)
				frmA.ShowDialog()
			End If
		Catch ex As Exception
			LogError.Write(ex, "OpportunityPrint")
		End Try
	End Sub
	''' <summary>
	''' Only reports that the feature is unsupported; the opportunity and name are not used.
	''' </summary>
	Public Shared Sub OpportunityEmail(ByVal cOpportunity As Opportunity, ByVal sDocumentName As String)
		Try
			MessageBox.Show("Unsupported feature: OpportunityEmail")
		Catch ex As Exception
			LogError.Write(ex, "OpportunityEmail")
		End Try
	End Sub
	Public Shared Sub OpportunityCreateFromTemplate(ByVal HostFramework As Act.Framework.ActFramework, ByVal cOpportunity As Opportunity, ByVal cContact As Contact, ByVal sTemplate As String, ByVal sNewDocumentName As String, ByVal lCreateHistory As Boolean, ByVal lAttach As Boolean, ByVal intBeforeAction As Integer, ByVal intAfterAction As Integer)
		' Forwards to the full overload with AutoExpandWordTable set to False.
		OpportunityCreateFromTemplate(HostFramework, cOpportunity, cContact, sTemplate, sNewDocumentName, lCreateHistory, lAttach, intBeforeAction, intAfterAction, False)
	End Sub

	Public Shared Sub OpportunityCreateFromTemplate(ByVal HostFramework As Act.Framework.ActFramework, ByVal cOpportunity As Opportunity, ByVal cContact As Contact, ByVal sTemplate As String, ByVal sNewDocumentName As String, ByVal lCreateHistory As Boolean, ByVal lAttach As Boolean, ByVal intBeforeAction As Integer, ByVal intAfterAction As Integer, ByVal AutoExpandWordTable As Boolean)
		Try
			' Preferences are created only when none exist yet, from a fixed folder under the
			' Personal folder, so a set loaded by an earlier call such as OpportunityPrint is
			' kept.
			If DocEngine.Preferences Is Nothing Then
				DocEngine.Preferences = New PreferencesDataSet(Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Gallanex Impact V4\" & "\Gallanex.Common.DocEngine\")
			End If

			' The merger is bound to both the contact and the opportunity, so one merge can draw
			' on either record.
			Dim Mdoc As New MergeDocuments(ACTFM, cContact, cOpportunity)
			Mdoc.EmptyReturnString = String.Empty

			'Determine the file extension of the template - first
			Dim sAppendFileExt As String, sDisplayFileName As String, strFullPathToDoc As String
			' The output extension is the text from the template's last dot, upper-cased. For
			' example, C:\T\Quote.adt gives .ADT, which maps to .DOC below. A template path with
			' no dot makes Substring throw, which the outer Catch logs.
			sDisplayFileName = sTemplate.Substring(sTemplate.LastIndexOf("\") + 1)
			sAppendFileExt = sTemplate.Substring(sTemplate.ToString.LastIndexOf(".")).ToUpper

			If sAppendFileExt = ".TPL" Then
				sAppendFileExt = ".WPA"
			ElseIf sAppendFileExt = ".ADT" Then
				sAppendFileExt = ".DOC"
			End If

			' The before-action changes the format only when attaching. 1 forces .RTF because
			' ConvertToPDF reads RTF, 2 forces .DOC, 3 forces .DOCX and 4 forces .RTF. 0 and any
			' other value keep the template-derived extension.
			If lAttach Then
				Select Case intBeforeAction
					Case 0
					Case 1
						'If convert to PDF is selected as a BeforeAction then force the RTF file format
						sAppendFileExt = ".RTF"
					Case 2
						sAppendFileExt = ".DOC"
					Case 3
						sAppendFileExt = ".DOCX"
					Case 4
						sAppendFileExt = ".RTF"
				End Select
			End If

			strFullPathToDoc = String.Empty
			' Merges into the system temp folder under the new document name. The returned path is
			' checked for existence next, so a failed merge skips attaching, opening and history
			' but still reaches cleanup.
			strFullPathToDoc = Mdoc.MergeTemplate(HostFramework, sTemplate, System.IO.Path.GetTempPath, sNewDocumentName, sAppendFileExt, AutoExpandWordTable)

			If System.IO.File.Exists(strFullPathToDoc) Then
				If lAttach Then
					If intBeforeAction = 1 Then
						'This is the document template type was changed to RTF or DOC above, but since we want a PDF we will now
						'change it if the BeforeAction is to 'Convert to PDF'.  Note this overrides the template selection process
						'as this is an administration function.
						strFullPathToDoc = ConvertToPDF(strFullPathToDoc, System.IO.Path.GetTempPath & sNewDocumentName & ".PDF")
						' ConvertToPDF signals failure with Nothing. The progress bar is closed
						' and the merger disposed here because Exit Sub skips the cleanup at the
						' end.
						If strFullPathToDoc Is Nothing Then
							Mdoc.ProgressBarClose()
							Mdoc.Dispose(True)
							Exit Sub
						End If
					End If

					Dim oSupFile As Attachment
					' Attaches the file to the opportunity and to the contacts, groups and
					' companies the opportunity returns. The display name is the part after the
					' last backslash, so C:\Temp\Quote 17.PDF becomes Quote 17.PDF.
					oSupFile = Mdoc.DocumentAttach(HostFramework, cOpportunity.GetContacts(Nothing), cOpportunity.GetGroups(Nothing), cOpportunity.GetCompanies(Nothing), cOpportunity, strFullPathToDoc, strFullPathToDoc.Substring(strFullPathToDoc.LastIndexOf("\") + 1))
					' After-actions run only when attaching returned an attachment: 0 confirms, 1
					' opens, 2 emails it, 3 prints it and 4 faxes it. Any other value does
					' nothing.
					If oSupFile IsNot Nothing Then
						Select Case intAfterAction
							Case 0
								MessageBox.Show("Document was attached : " & oSupFile.DisplayName, DocEngine.AssemblyInfo.Product, MessageBoxButtons.OK, MessageBoxIcon.Information)
							Case 1
								MergeDocuments.DocumentOpen(oSupFile.FileName, cContact)
							Case 2	'Email ATTACHMENT - by default we will send the attachment ot the primary contact only
								Dim strHTMLMessageBodyContent As String = String.Empty
								' An optional email template preference supplies the message body.
								' Without it, or when the file is missing, the body stays empty.
								If Preferences.GetValue("Email.Template") <> "" Then 'See if we have an email template - if so process
									'Is the template we are using to build the email messagebody contained in ACT!
									If System.IO.File.Exists(Preferences.GetValue("Email.Template")) Then 'Sure is :)
										'Setup to merge the Body text of the Email
										Dim sFullPathAndFilename As String = Preferences.GetValue("Email.Template")
										Dim strFileName_WE_SelectedToProcess As String = sFullPathAndFilename.Substring(sFullPathAndFilename.LastIndexOf("\") + 1)
										Dim strTemplateExt As String = strFileName_WE_SelectedToProcess.Substring(0, strFileName_WE_SelectedToProcess.LastIndexOf("."))
										Dim strTemplateNameNoExt As String = strFileName_WE_SelectedToProcess.Substring(strFileName_WE_SelectedToProcess.LastIndexOf("."))

										' The body template is merged into the temp folder with
										' .HTM appended to its full file name. GetMessageBody then
										' reads that same composed path, so Body.htm is read from
										' the temp folder as Body.htm.HTM. MergeTemplate's return
										' value is ignored, so it must write to exactly that path.
										Mdoc.MergeTemplate(HostFramework, sFullPathAndFilename, System.IO.Path.GetTempPath, strFileName_WE_SelectedToProcess, ".HTM", AutoExpandWordTable)
										strHTMLMessageBodyContent = Mdoc.GetMessageBody(System.IO.Path.GetTempPath & strFileName_WE_SelectedToProcess & ".HTM")
										'Now we now have the merged HTML body for the email - lets send this!

									End If
								End If

								Dim A As New AssemblyInfo

								' The major version picks the send path: 11 or above goes through
								' Email.SendEmailviaOutLook, and 10 or below goes through the
								' merger's DocumentEmail. On the first path the subject falls back
								' to the new document name when EmailSubjectLine is empty. The
								' second path passes EmailSubjectLine as it is.
								If A.ACTVersion.Major > 10 Then
									Email.SendEmailviaOutLook(cContact, IIf(strHTMLMessageBodyContent <> String.Empty, strHTMLMessageBodyContent, String.Empty), IIf(Mdoc.EmailSubjectLine <> String.Empty, Mdoc.EmailSubjectLine, sNewDocumentName), lCreateHistory, False, False, oSupFile.FileName, True)
								Else
									Mdoc.DocumentEmail(cContact, strHTMLMessageBodyContent, Mdoc.EmailSubjectLine, True, False, oSupFile.FileName, True)
								End If

							Case 3
								' Printing hands the attached file to the shell's print verb in a
								' hidden window. Verbs need UseShellExecute set to True. When the
								' file type has no print handler, Process.Start throws and the
								' outer Catch logs it.
								Dim Info As New ProcessStartInfo
								Info.Verb = "print"
								Info.WindowStyle = ProcessWindowStyle.Hidden
								Info.FileName = oSupFile.FileName
								Info.UseShellExecute = True
								System.Diagnostics.Process.Start(Info)
							Case 4
								' Faxing needs a fax number on the contact. With none, nothing is
								' sent and no message is shown.
								Dim sFaxPhoneNumber As String = cContact.Fields("TBL_CONTACT.FAX_PHONE", True)
								Dim sContactName As String = cContact.Fields("TBL_CONTACT.FULLNAME", True)
								If sFaxPhoneNumber <> "" Then
									'Fax Modem Sender integration
									Try
										If True = True Then
											Dim objAdd As Object
											Dim objfax As Object
											Dim i As Integer
											' The fax server is reached by late-bound COM on the
											' local machine name. A fax document is created from
											' the attached file, addressed, sent, and the
											' connection closed. Any error here is shown to the
											' user instead of reaching the outer handler, so
											' history and cleanup still run.
											objAdd = CreateObject("Faxserver.FaxServer")
											With objAdd
												Call .Connect(Environment.MachineName)
											End With
											objfax = objAdd.CreateDocument(oSupFile.FileName)
											With objfax
												.FaxNumber = sFaxPhoneNumber
												.RecipientName = sContactName
												.DisplayName = oSupFile.DisplayName
												i = .Send
											End With
											objfax = Nothing
											Call objAdd.Disconnect
											objAdd = Nothing
										Else
										End If
									Catch ex As Exception
										MessageBox.Show(ex.Message)
									End Try
								End If
						End Select
					End If
				Else
					' When not attaching, the merged file is only opened for the contact.
					If System.IO.File.Exists(strFullPathToDoc) Then
						MergeDocuments.DocumentOpen(strFullPathToDoc, cContact)
					End If
				End If

				' History is written whenever it is requested and the merged file existed. The
				' text names the final file, which is the PDF when converted, and the results name
				' the template and whether it was attached.
				If lCreateHistory Then
					Dim oHistory As History
					Dim sHistoryText As String = String.Empty
					Dim sHistoryResults As String = String.Empty
					If lAttach Then
						sHistoryText = "Document attached: '" & strFullPathToDoc.Substring(strFullPathToDoc.LastIndexOf("\") + 1) & "'"
					Else
						sHistoryText = "Document created: '" & strFullPathToDoc.Substring(strFullPathToDoc.LastIndexOf("\") + 1) & "'"
					End If

					If lAttach Then
						sHistoryResults = "A document from template '" & sTemplate.Substring(sTemplate.LastIndexOf("\") + 1) & "' was created and attached."
					Else
						sHistoryResults = "A document from template '" & sTemplate.Substring(sTemplate.LastIndexOf("\") + 1) & "' was created but was NOT attached."
					End If
					' The history goes on the contact with the Attachment history type, with start
					' and end both set to the current time.
					oHistory = ACTAPP.ActFramework.Histories.CreateHistory(cContact, Guid.Empty, ACTAPP.ActFramework.Histories.GetHistoryType("Attachment"), False, Date.Now, Date.Now, sHistoryText, sHistoryResults)
					oHistory.Update()
				End If
			End If

			' Cleanup on the normal path, run once all actions have finished.
			Mdoc.ProgressBarClose()
			Mdoc.Dispose(True)
		Catch ex As Exception
			' Substring(0, 30) needs at least 30 characters, hence the Length > 29 check. "The RPC
			' server is unavailable." is exactly 30 characters, so messages starting with it get a
			' retry prompt and all others are logged.
			If ex.Message.Length > 29 Then
				If ex.Message.Substring(0, 30) = "The RPC server is unavailable." Then
					MessageBox.Show("Word was not responding. Please try again.", "ACT", MessageBoxButtons.OK, MessageBoxIcon.Information)
				Else
					LogError.Write(ex, "Document: Print Opportunity")
				End If
			Else
				LogError.Write(ex, "Document: Print Opportunity")
			End If

		End Try
	End Sub
	''' <summary>
	''' Only shows an unsupported-feature message; the log labels reuse the opportunity names.
	''' </summary>
	Public Shared Sub EntityPrint(ByVal cOpportunity As Opportunity, ByVal sDocumentName As String)

		Try
			MessageBox.Show("Unsupported feature: EntityPrint")
		Catch ex As Exception
			LogError.Write(ex, "OpportunityPrint")
		End Try
	End Sub
	Public Shared Sub EntityEmail(ByVal cOpportunity As Opportunity, ByVal sDocumentName As String)
		Try
			MessageBox.Show("Unsupported feature: EntityEmail")
		Catch ex As Exception
			LogError.Write(ex, "OpportunityEmail")
		End Try
	End Sub
	''' <summary>
	''' Entity counterpart of OpportunityCreateFromTemplate, with the same extension, merge, PDF and
	''' history steps. Here the merger receives the data row, the entity, its parent and child list
	''' with their managers, plus the current records. Attachment targets are chosen by AttachToAll
	''' and its flags, and the after-action numbering gains an extra email case.
	''' </summary>
	Public Shared Sub EntityCreateFromTemplate(ByVal HostFramework As Act.Framework.ActFramework, ByVal EntityDataRow As System.Data.DataRow, ByVal Entity As CustomSubEntityGallanex, ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal EntityParent As CustomSubEntityGallanex, ByVal EntityParentManager As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal EntityListChild As CustomEntityList(Of CustomSubEntityGallanex), ByVal EntityListChildManager As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal CurrentContact As Contact, ByVal CurrentCompany As Company, ByVal CurrentGroup As Group, ByVal CurrentOpportunity As Opportunity, ByVal CurrentActivity As Activity, _
	                                                ByVal Template As String, ByVal NewDocumentName As String, ByVal CreateHistory As Boolean, ByVal Attach As Boolean, ByVal intBeforeAction As Integer, ByVal intAfterAction As Integer, ByVal AutoExpandWordTable As Boolean, ByVal AttachToAll As Boolean, ByVal AttachContacts As Boolean, ByVal AttachGroups As Boolean, ByVal AttachCompanies As Boolean)
		' Declared outside the Try so the Catch can close and dispose the merger when a later step
		' throws.
		Dim Mdoc As MergeDocuments = Nothing
		Try
			If DocEngine.Preferences Is Nothing Then
				DocEngine.Preferences = New PreferencesDataSet(Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Gallanex Impact V4\" & "\Gallanex.Common.DocEngine\")
			End If

			Mdoc = New MergeDocuments(HostFramework, EntityDataRow, Entity, EntityManager, EntityParent, EntityParentManager, EntityListChild, EntityListChildManager, CurrentActivity, CurrentOpportunity, CurrentContact, CurrentCompany, CurrentGroup)
			Mdoc.EmptyReturnString = String.Empty

			'Determine the file extension of the template - first
			Dim sAppendFileExt As String, sDisplayFileName As String, strFullPathToDoc As String
			sDisplayFileName = Template.Substring(Template.LastIndexOf("\") + 1)
			sAppendFileExt = Template.Substring(Template.ToString.LastIndexOf(".")).ToUpper

			If sAppendFileExt = ".TPL" Then
				sAppendFileExt = ".WPA"
			ElseIf sAppendFileExt = ".ADT" Then
				sAppendFileExt = ".DOC"
			End If

			If Attach Then
				' Before-action values differ from the opportunity version: 1 and 3 force .RTF, 2
				' forces .DOC and 4 forces .HTM. 0 and any other value keep the template's mapped
				' extension.
				Select Case intBeforeAction
					Case 0
					Case 1
						'If convert to PDF is selected as a BeforeAction then force the RTF file format
						sAppendFileExt = ".RTF"
					Case 2
						sAppendFileExt = ".DOC"
					Case 3
						sAppendFileExt = ".RTF"
					Case 4
						sAppendFileExt = ".HTM"
				End Select
			End If

			strFullPathToDoc = String.Empty
			strFullPathToDoc = Mdoc.MergeTemplate(HostFramework, Template, System.IO.Path.GetTempPath, NewDocumentName, sAppendFileExt, AutoExpandWordTable)

			If System.IO.File.Exists(strFullPathToDoc) Then
				If Attach Then
					If intBeforeAction = 1 Then
						'This is the document template type was changed to RTF or DOC above, but since we want a PDF we will now
						'change it if the BeforeAction is to 'Convert to PDF'.  Note this overrides the template selection process
						'as this is an administration function.
						strFullPathToDoc = ConvertToPDF(strFullPathToDoc, System.IO.Path.GetTempPath & NewDocumentName & ".PDF")
						If strFullPathToDoc Is Nothing Then
							Mdoc.ProgressBarClose()
							Mdoc.Dispose(True)
							Exit Sub
						End If
					End If

					'Adding attachment to custom entity
					Dim oSupFile As Attachment = Nothing
					' AttachToAll attaches through the entity together with the contact, group and
					' company flags. Otherwise only the current contact, group and company are
					' passed.
					If AttachToAll Then
						oSupFile = Mdoc.DocumentAttach(HostFramework, Entity, AttachContacts, AttachGroups, AttachCompanies, strFullPathToDoc, strFullPathToDoc.Substring(strFullPathToDoc.LastIndexOf("\") + 1))
					Else
						oSupFile = Mdoc.DocumentAttach(HostFramework, CurrentContact, CurrentGroup, CurrentCompany, strFullPathToDoc, strFullPathToDoc.Substring(strFullPathToDoc.LastIndexOf("\") + 1))
					End If

					If oSupFile IsNot Nothing Then
						' After-actions here are 0 confirm, 1 open, 2 email with the file
						' attached, 3 email the file's content as the body, 4 print and 5 fax.
						Select Case intAfterAction
							Case 0
								MessageBox.Show("Document was attached : " & oSupFile.DisplayName, DocEngine.AssemblyInfo.Product, MessageBoxButtons.OK, MessageBoxIcon.Information)
							Case 1
								MergeDocuments.DocumentOpen(oSupFile.FileName, CurrentContact)
							Case 2	'Email ATTACHMENT - by default we will send the attachment ot the primary contact only
								Dim strHTMLMessageBodyContent As String = String.Empty
								If Preferences.GetValue("Email.Template") <> "" Then 'See if we have an email template - if so process
									'Is the template we are using to build the email messagebody contained in ACT!
									If System.IO.File.Exists(Preferences.GetValue("Email.Template")) Then 'Sure is :)
										'Setup to merge the Body text of the Email
										Dim sFullPathAndFilename As String = Preferences.GetValue("Email.Template")
										Dim strFileName_WE_SelectedToProcess As String = sFullPathAndFilename.Substring(sFullPathAndFilename.LastIndexOf("\") + 1)
										Dim strTemplateExt As String = strFileName_WE_SelectedToProcess.Substring(0, strFileName_WE_SelectedToProcess.LastIndexOf("."))
										Dim strTemplateNameNoExt As String = strFileName_WE_SelectedToProcess.Substring(strFileName_WE_SelectedToProcess.LastIndexOf("."))

										Mdoc.MergeTemplate(HostFramework, sFullPathAndFilename, System.IO.Path.GetTempPath, strFileName_WE_SelectedToProcess, ".HTM", AutoExpandWordTable)
										strHTMLMessageBodyContent = Mdoc.GetMessageBody(System.IO.Path.GetTempPath & strFileName_WE_SelectedToProcess & ".HTM")
										'Now we now have the merged HTML body for the email - lets send this!

									End If
								End If

								' Uses SendEmailviaOutLook regardless of version. The subject
								' falls back to the attachment's display name when
								' EmailSubjectLine is empty.
								Email.SendEmailviaOutLook(CurrentContact, IIf(strHTMLMessageBodyContent <> String.Empty, strHTMLMessageBodyContent, String.Empty), IIf(Mdoc.EmailSubjectLine <> String.Empty, Mdoc.EmailSubjectLine, oSupFile.DisplayName), CreateHistory, _
								  False, False, oSupFile.FileName, True)

							Case 3
								' The attached file's content becomes the message body and nothing
								' is attached. With an entity, the mail also goes to the entity's
								' contacts. The fallback subject cuts the display name at its
								' first dot, so Report.rtf gives Report.
								If Entity IsNot Nothing Then 'User is attaching document to an AnD Subentity (so send log to recipients)
									Dim strEmailMessageDetail As String = String.Empty
									strEmailMessageDetail = Mdoc.GetMessageBody(oSupFile.FileName)
									Email.SendEmailviaOutLook(CurrentContact, Entity.GetContacts(Nothing), strEmailMessageDetail, IIf(Mdoc.EmailSubjectLine <> String.Empty, Mdoc.EmailSubjectLine, IIf(oSupFile.DisplayName.IndexOf(".") <> -1, oSupFile.DisplayName.ToString.Substring(0, oSupFile.DisplayName.IndexOf(".")), oSupFile.DisplayName)), CreateHistory, False, False, String.Empty, True)
								Else 'Lead entity - email action not supported - send to CurrentContact
									Dim strEmailMessageDetail As String = String.Empty
									strEmailMessageDetail = Mdoc.GetMessageBody(oSupFile.FileName)
									Email.SendEmailviaOutLook(CurrentContact, strEmailMessageDetail, IIf(Mdoc.EmailSubjectLine <> String.Empty, Mdoc.EmailSubjectLine, IIf(oSupFile.DisplayName.IndexOf(".") <> -1, oSupFile.DisplayName.ToString.Substring(0, oSupFile.DisplayName.IndexOf(".")), oSupFile.DisplayName)), CreateHistory, False, False, String.Empty, True)
								End If
							Case 4
								Dim Info As New ProcessStartInfo
								Info.Verb = "print"
								Info.WindowStyle = ProcessWindowStyle.Hidden
								Info.FileName = oSupFile.FileName
								Info.UseShellExecute = True
								System.Diagnostics.Process.Start(Info)
							Case 5
								' The current contact may be Nothing here. Both values then
								' default to empty, which skips faxing.
								Dim sFaxPhoneNumber As String = If(CurrentContact Is Nothing, String.Empty, CurrentContact.Fields("TBL_CONTACT.FAX_PHONE", True))
								Dim sContactName As String = If(CurrentContact Is Nothing, String.Empty, CurrentContact.Fields("TBL_CONTACT.FULLNAME", True))
								If sFaxPhoneNumber <> "" Then
									'Fax Modem Sender integration
									Try
										If True = True Then
											Dim objAdd As Object
											Dim objfax As Object

											Dim i As Integer
											objAdd = CreateObject("Faxserver.FaxServer")
											With objAdd
												Call .Connect(Environment.MachineName)
											End With
											objfax = objAdd.CreateDocument(oSupFile.FileName)
											With objfax
												.FaxNumber = sFaxPhoneNumber
												.RecipientName = sContactName
												.DisplayName = oSupFile.DisplayName
												i = .Send
											End With
											objfax = Nothing
											Call objAdd.Disconnect
											objAdd = Nothing
										Else
										End If
									Catch ex As Exception
										MessageBox.Show(ex.Message)
									End Try
								End If
						End Select
					End If
				Else
					If System.IO.File.Exists(strFullPathToDoc) Then
						MergeDocuments.DocumentOpen(strFullPathToDoc, CurrentContact)
					End If
				End If

				If CreateHistory Then
					Dim oHistory As History
					Dim sHistoryText As String = String.Empty
					Dim sHistoryResults As String = String.Empty
					If Attach Then
						sHistoryText = "Document attached: '" & strFullPathToDoc.Substring(strFullPathToDoc.LastIndexOf("\") + 1) & "'"
					Else
						sHistoryText = "Document created: '" & strFullPathToDoc.Substring(strFullPathToDoc.LastIndexOf("\") + 1) & "'"
					End If

					If Attach Then
						sHistoryResults = "A document from template '" & Template.Substring(Template.LastIndexOf("\") + 1) & "' was created and attached to the documents tab."
					Else
						sHistoryResults = "A document from template '" & Template.Substring(Template.LastIndexOf("\") + 1) & "' was created but was NOT attached."
					End If
					' Without a current contact, no history is written even when one is requested.
					If CurrentContact IsNot Nothing Then
						oHistory = ACTAPP.ActFramework.Histories.CreateHistory(CurrentContact, Guid.Empty, ACTAPP.ActFramework.Histories.GetHistoryType("Attachment"), False, Date.Now, Date.Now, sHistoryText, sHistoryResults)
						oHistory.Update()
					End If
				End If
			End If


			Mdoc.ProgressBarClose()
			Mdoc.Dispose(True)
		Catch ex As Exception
			' Cleanup in the Catch is guarded separately, so a failure while closing or disposing
			' is logged without hiding the original exception handled below.
			If Mdoc IsNot Nothing Then
				Try
					Mdoc.ProgressBarClose()
					Mdoc.Dispose(True)
				Catch exCleanup As Exception
					LogError.Write(exCleanup, "Document: MergeDocuments cleanup")
				End Try
			End If
			If ex.Message.Length > 29 Then
				If ex.Message.Substring(0, 30) = "The RPC server is unavailable." Then
					MessageBox.Show("Word was not responding. Please try again.", "ACT", MessageBoxButtons.OK, MessageBoxIcon.Information)
				Else
					LogError.Write(ex, "Document: Print Opportunity")
				End If
			Else
				LogError.Write(ex, "Document: Print Opportunity")
			End If

		End Try
	End Sub
	''' <summary>
	''' Only shows an unsupported-feature message.
	''' </summary>
	Public Shared Sub ActivityPrint(ByVal cActivity As Activity, ByVal cContact As Contact, ByVal sTemplate As String, ByVal sEmailSubject As String)
		MessageBox.Show("Unsupported feature: ActivityPrint")
	End Sub
	''' <summary>
	''' Has an empty body, so calling it does nothing.
	''' </summary>
	Public Shared Sub ActivityEmail(ByVal cActivity As Activity, ByVal cContact As Contact, ByVal sTemplate As String, ByVal sEmailSubject As String)

	End Sub

	Public Shared Sub ActivityCreateFromTemplate(ByVal HostFramework As Act.Framework.ActFramework, ByVal cActivity As Activity, ByVal cContact As Contact, ByVal sTemplate As String, ByVal lPreview As Boolean, ByVal sNewDocumentName As String)
		' Passes Nothing as the subject, so the full overload uses the merger's EmailSubjectLine.
		ActivityCreateFromTemplate(HostFramework, cActivity, cContact, sTemplate, Nothing, lPreview, sNewDocumentName, False)
	End Sub
	Public Shared Sub ActivityCreateFromTemplate(ByVal HostFramework As Act.Framework.ActFramework, ByVal cActivity As Activity, ByVal cContact As Contact, ByVal sTemplate As String, ByVal lPreview As Boolean, ByVal sNewDocumentName As String, ByVal AutoExpandWordTable As Boolean)
		' Passes Nothing as the subject and forwards the caller's AutoExpandWordTable.
		ActivityCreateFromTemplate(HostFramework, cActivity, cContact, sTemplate, Nothing, lPreview, sNewDocumentName, AutoExpandWordTable)
	End Sub
	Public Shared Sub ActivityCreateFromTemplate(ByVal HostFramework As Act.Framework.ActFramework, ByVal cActivity As Activity, ByVal cContact As Contact, ByVal sTemplate As String, ByVal sEmailSubject As String, ByVal lPreview As Boolean, ByVal sNewDocumentName As String)
		' AutoExpandWordTable defaults to False.
		ActivityCreateFromTemplate(HostFramework, cActivity, cContact, sTemplate, sEmailSubject, lPreview, sNewDocumentName, False)
	End Sub
	''' <summary>
	''' Merges the template for the activity and its contact, reads the HTML body from the merged
	''' file, and emails it without an attachment. lPreview is passed on to the send call.
	''' Read-receipt and history settings come from DocEngine.Preferences.
	''' </summary>
	Public Shared Sub ActivityCreateFromTemplate(ByVal HostFramework As Act.Framework.ActFramework, ByVal cActivity As Activity, ByVal cContact As Contact, ByVal sTemplate As String, ByVal sEmailSubject As String, ByVal lPreview As Boolean, ByVal sNewDocumentName As String, ByVal AutoExpandWordTable As Boolean)
		Try
			If DocEngine.Preferences Is Nothing Then
				DocEngine.Preferences = New PreferencesDataSet(Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Gallanex Impact V4\" & "\Gallanex.Common.DocEngine\")
			End If

			Dim Mdoc As New MergeDocuments(ACTFM, cContact, cActivity)
			Mdoc.EmptyReturnString = String.Empty

			Dim sAppendFileExt As String, sDisplayFileName As String
			sDisplayFileName = sTemplate.Substring(sTemplate.LastIndexOf("\") + 1)
			sAppendFileExt = sTemplate.Substring(sTemplate.ToString.LastIndexOf(".")).ToUpper

			' The merged file keeps the template's own file name and extension in the temp folder,
			' and its HTML is read back as the message body.
			Dim sMergedFile As String = Mdoc.MergeTemplate(HostFramework, sTemplate, System.IO.Path.GetTempPath, sDisplayFileName, sAppendFileExt, AutoExpandWordTable)
			Dim strHTMLMessageBodyContent As String = Mdoc.GetMessageBodyFromHTML(sMergedFile)
			' Read receipts are requested only when the preference is exactly "TRUE".
			Dim lRequestReadReceipt As Boolean = IIf(DocEngine.Preferences.GetValue("ReturnReceipt.Activity") = "TRUE", True, False)
			' The preference text is converted implicitly to Int16, and CBool later treats any
			' nonzero value as True. A non-numeric value throws and is logged by the Catch. The
			' value is used only on the older send path, since the newer path always passes False
			' for history.
			Dim iCreateHistory As Int16 = DocEngine.Preferences.GetValue("CreateHistory.Activity")

			' In VB, Nothing compared with String.Empty is True, so both a missing and an empty
			' subject fall back to EmailSubjectLine.
			If sEmailSubject Is Nothing Or sEmailSubject = String.Empty Then
				sEmailSubject = Mdoc.EmailSubjectLine
			End If

			Dim A As New AssemblyInfo

			' Version 11 or later sends to the given contact with Email.SendEmailviaOutLook.
			' Earlier versions use DocumentEmail with the merger's AttachedContact.
			If A.ACTVersion.Major > 10 Then
				Email.SendEmailviaOutLook(cContact, strHTMLMessageBodyContent, sEmailSubject, False, lRequestReadReceipt, False, Nothing, lPreview)
			Else
				Mdoc.DocumentEmail(Mdoc.AttachedContact, strHTMLMessageBodyContent, sEmailSubject, CBool(iCreateHistory), lRequestReadReceipt, Nothing, lPreview)
			End If

			Mdoc.ProgressBarClose()
			Mdoc.Dispose(True)

		Catch ex As Exception
			LogError.Write(ex, "Print Activity")
		End Try
	End Sub

	Public Shared Sub ActivityPrintFromTemplate(ByVal HostFramework As Act.Framework.ActFramework, ByVal cActivity As Activity, ByVal cContact As Contact, ByVal sTemplate As String, ByVal sEmailSubject As String, ByVal lPreview As Boolean)
		' Forwards with AutoExpandWordTable set to False.
		ActivityPrintFromTemplate(HostFramework, cActivity, cContact, sTemplate, sEmailSubject, lPreview, False)
	End Sub

	''' <summary>
	''' Same steps as the full ActivityCreateFromTemplate, except the subject is passed as given
	''' with no fallback to EmailSubjectLine.
	''' </summary>
	Public Shared Sub ActivityPrintFromTemplate(ByVal HostFramework As Act.Framework.ActFramework, ByVal cActivity As Activity, ByVal cContact As Contact, ByVal sTemplate As String, ByVal sEmailSubject As String, ByVal lPreview As Boolean, ByVal AutoExpandWordTable As Boolean)
		Try
			If DocEngine.Preferences Is Nothing Then
				DocEngine.Preferences = New PreferencesDataSet(Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Gallanex Impact V4\" & "\Gallanex.Common.DocEngine\")
			End If

			Dim Mdoc As New MergeDocuments(ACTFM, cContact, cActivity)
			Mdoc.EmptyReturnString = String.Empty

			Dim sAppendFileExt As String, sDisplayFileName As String
			sDisplayFileName = sTemplate.Substring(sTemplate.LastIndexOf("\") + 1)
			sAppendFileExt = sTemplate.Substring(sTemplate.ToString.LastIndexOf(".")).ToUpper

			Dim sMergedFile As String = Mdoc.MergeTemplate(HostFramework, sTemplate, System.IO.Path.GetTempPath, sDisplayFileName, sAppendFileExt, AutoExpandWordTable)
			Dim strHTMLMessageBodyContent As String = Mdoc.GetMessageBodyFromHTML(sMergedFile)
			Dim lRequestReadReceipt As Boolean = IIf(DocEngine.Preferences.GetValue("ReturnReceipt.Activity") = "TRUE", True, False)
			Dim iCreateHistory As Int16 = DocEngine.Preferences.GetValue("CreateHistory.Activity")

			Dim A As New AssemblyInfo

			If A.ACTVersion.Major > 10 Then
				Email.SendEmailviaOutLook(cContact, strHTMLMessageBodyContent, sEmailSubject, False, lRequestReadReceipt, False, Nothing, lPreview)
			Else
				Mdoc.DocumentEmail(Mdoc.AttachedContact, strHTMLMessageBodyContent, sEmailSubject, CBool(iCreateHistory), lRequestReadReceipt, Nothing, lPreview)
			End If
			Mdoc.ProgressBarClose()
			Mdoc.Dispose(True)

		Catch ex As Exception
			LogError.Write(ex, "Print Activity")
		End Try
	End Sub


End Class
