' Fills a Word template with data from the Act framework by driving Word through late-bound COM
' automation, then saves the result in a format picked from the target file extension.
' MergeTemplateWORD opens the template and registers each DOCVARIABLE field as a document
' variable. A first pass then sets each variable according to its name prefix: opportunity line
' items, child line-item tables, multi-line child blocks built from contact or custom sub-entity
' records, or a single Act field. After Fields.Update, a second pass resolves every variable again
' through MergeACTField and pastes bitmap and RTF results over the variable's visible text through
' the clipboard. The method reads shared class state (Entity, CurrentContact, CurrentCompany,
' cached attached lists, _Progress), tries to close the document, and quits Word only when it
' started that instance itself.
Imports System.Data.SqlClient
Imports System.IO

Imports Act.Framework
Imports Act.Framework.MutableEntities
Imports Act.Framework.CustomEntities
Imports Act.Framework.EntitySearch
Imports Act.UI.Arguments

Imports Act.DataServices.SqlServer
Imports Act.Framework.Queries

Imports Act.Shared
Imports Act.Shared.Collections
Imports Act.Shared.Data

Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.ExceptionCustom

Imports Gallanex.Common.Utilities.NumberConversion
Imports Gallanex.Common.Utilities.DateFormating
Imports Gallanex.Common.Utilities.Computer

Imports System.Runtime.InteropServices
Imports System.Threading

Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Word

Imports Janus.Windows.GridEX
Partial Public Class MergeDocuments

#Region " Template Merging WORD "

    ''' <summary>
    ''' Returns the full path of the saved file on success, String.Empty when no Word instance can
    ''' be obtained or a general exception is logged, and Nothing when a COMException or a "Could
    ''' not merge:" error is only shown to the user. AutoExpandWordTable is passed by value and is
    ''' reused inside as a per-variable flag, so changing it here never reaches the caller.
    ''' </summary>
    Public Function MergeTemplateWORD(ByVal TemplatePath As String, ByVal SaveAsFilePath As String, ByVal SaveAsFileName As String, ByVal SaveAsFileExt As String, ByVal AutoExpandWordTable As Boolean, ByVal PreferencesPrint As PreferencesDataSet) As String
        Dim app As Object
        Dim attachedToRunningWord As Boolean = False
        Dim expandWordTable As Boolean
        Dim currentName As String
        Dim listCustomFields As ArrayList
        Dim expandNow As Boolean
        Dim name As String

        Dim mergedWord As String

        Dim FileSaveAsFilePathAndName As String

        ' The extension is compared exactly, so it must be upper case and include the dot. ".WPA",
        ' ".TPL" and ".DOC" all map to wdFormatDocument. Any other extension leaves saveFormat at
        ' its default value.
        Dim saveFormat As MergeDocuments.WordFileFormat
        If SaveAsFileExt = ".PDF" Then
            saveFormat = MergeDocuments.WordFileFormat.wdFormatPDF
        ElseIf SaveAsFileExt = ".HTM" OrElse SaveAsFileExt = ".HTML" Then
            saveFormat = MergeDocuments.WordFileFormat.wdFormatHTML
        ElseIf SaveAsFileExt = ".WPA" Then
            saveFormat = MergeDocuments.WordFileFormat.wdFormatDocument
        ElseIf SaveAsFileExt = ".TPL" Then
            saveFormat = MergeDocuments.WordFileFormat.wdFormatDocument
        ElseIf SaveAsFileExt = ".TXT" Then
            saveFormat = MergeDocuments.WordFileFormat.wdFormatText
        ElseIf SaveAsFileExt = ".DOC" Then
            saveFormat = MergeDocuments.WordFileFormat.wdFormatDocument
        ElseIf SaveAsFileExt = ".DOCX" Then
            saveFormat = MergeDocuments.WordFileFormat.wdFormatDocumentDefault
        ElseIf SaveAsFileExt = ".RTF" Then
            saveFormat = MergeDocuments.WordFileFormat.wdFormatRTF
        ElseIf SaveAsFileExt = ".XML" Then
            saveFormat = MergeDocuments.WordFileFormat.wdFormatXML
        End If

        Try

            ' The progress form is optional; every use of it checks for Nothing first.
            If _Progress IsNot Nothing Then
                _Progress.ProgressBar1.Value = 0
                _Progress.Show()
            End If

            Try
                ' CreateObject starts a new Word instance. Only if that fails does GetObject
                ' attach to one already running. Only a new instance is quit in Finally.
                app = CreateObject("Word.Application")
            Catch ex As Exception
                LogError.Write(ex, "CreateObject:Word.Application.Exception")

            End Try
            ' app is still Nothing here only if CreateObject threw and the error was logged.
            If app Is Nothing Then
                Try
                    app = GetObject(, "Word.Application")
                    ' This flag is what keeps the Finally block from quitting a Word session the
                    ' user already had open.
                    attachedToRunningWord = app IsNot Nothing

                Catch COMEx As COMException
                    MessageBox.Show("Error getting Word Application: " & COMEx.Message, "GetObject:InteropServices COMException", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, _
                    MessageBoxOptions.ServiceNotification)
                Catch ex As Exception
                    MessageBox.Show("Error getting Word Application: " & ex.Message, "GetObject:Word.Application.Exception", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, _
                MessageBoxOptions.ServiceNotification)
                End Try

            End If

            ' Without a Word instance nothing can be merged, and the Finally block still runs on
            ' this early return.
            If app Is Nothing Then
                Return String.Empty
            End If

            ' Waits half a second before the first call on the new or attached instance.
            Thread.Sleep(500)

            ' Word stays hidden unless the error-display file exists, which works as an on/off
            ' switch for watching the merge.
            If File.Exists(LogError.DisplayErrorsFileName) Then
                app.visible = True
            End If

            ' Every later call goes through app.ActiveDocument, so the opened template must remain
            ' Word's active document for the whole merge.
            app.Documents.Open(TemplatePath)

            If _Progress IsNot Nothing Then
                ' Each variable steps the bar once in the first pass and again in the second pass.
                _Progress.ProgressBar1.Maximum = app.ActiveDocument.Variables.Count
            End If

            'Load checklist of fields from DOCVari
            Dim CurrentOrGroupName As String = String.Empty
            ' Registers every DOCVARIABLE field as a variable so the loops below can see it. For
            ' example, the field code " DOCVARIABLE X \* MERGEFORMAT " becomes a variable named X
            ' whose value is also X. A variable that already exists keeps the value it has.
            For Each fieldDV As Microsoft.Office.Interop.Word.Field In app.ActiveDocument.Fields
                If fieldDV.Code.Text.StartsWith(" DOCVARIABLE ") Then
                    CurrentOrGroupName = fieldDV.Code.Text.Replace(" DOCVARIABLE ", "").Replace(" \* MERGEFORMAT ", "")
                    If Not VariableExists(CurrentOrGroupName, app.ActiveDocument) Then
                        app.ActiveDocument.Variables.Add(Name:=CurrentOrGroupName, Value:=CurrentOrGroupName)
                    End If
                End If
            Next

            ' Collects the child-table names already seen, so that only the first variable of each
            ' table can request table expansion.
            listCustomFields = New ArrayList

            'Bug #2691Always expand Product table adding the child information to new rows
            expandWordTable = AutoExpandWordTable
            ' expandNow lets only the first opportunity line-item variable expand its table; it is
            ' cleared after that variable is merged.
            expandNow = AutoExpandWordTable
            For Each DocumentVariable As Microsoft.Office.Interop.Word.Variable In app.ActiveDocument.Variables
                If _Progress IsNot Nothing Then
                    _Progress.ProgressBar1.PerformStep()
                End If
                Try
                    ' Each variable is handled in its own Try, so one failing variable is reported
                    ' or logged and the loop moves on to the next one.
                    If VariableExists(DocumentVariable.Name, app.ActiveDocument) Then

                        If DocumentVariable.Name.Contains("TOTALEXTENDEDAMT") Then
                            mergedWord = ""
                        End If
                        If Not DocumentVariable.Name.IndexOf("[ACTFIELD]OBJ:OPPORTUNITYLINEITEM") = -1 Then

                            ' Substring(34) drops the 33-character
                            ' "[ACTFIELD]OBJ:OPPORTUNITYLINEITEM" prefix plus the single character
                            ' that follows it. It assumes the prefix starts the name, even though
                            ' the IndexOf test above would match it anywhere.
                            DocumentVariable.Value = MergeWordVariableOpportunityLineItemsObjectMutable(app, DocumentVariable.Name.Substring(34), expandNow, String.Empty, PreferencesPrint)
                            expandNow = False

                        ElseIf Not DocumentVariable.Name.IndexOf("[ACTFIELD]OBJ:CHILD_LINEITEM:") = -1 Then
                            name = String.Empty
                            ' The 29-character "[ACTFIELD]OBJ:CHILD_LINEITEM:" prefix is cut off,
                            ' and name is the text up to the first dot with "CUST_" removed. For
                            ' example, "[ACTFIELD]OBJ:CHILD_LINEITEM:CUST_TBL_CONTACT.FirstName"
                            ' gives "TBL_CONTACT". With no dot, name stays empty.
                            If Not DocumentVariable.Name.Substring(29).IndexOf(".") = -1 Then
                                name = DocumentVariable.Name.Substring(29).Substring(0, DocumentVariable.Name.Substring(29).IndexOf(".")).Replace("CUST_", "")
                            End If
                            ' The first variable seen for a table turns expansion on, but only
                            ' when the caller asked for it. The reset after the branches turns it
                            ' off again, so later columns of the same table fill rows that already
                            ' exist.
                            If Not listCustomFields.Contains(name) Then
                                listCustomFields.Add(name)
                                If expandWordTable Then
                                    AutoExpandWordTable = True
                                End If

                            End If
                            If name = "PRODUCT_SERVICE" Then
                                ' Here Substring(34) removes the 29-character prefix plus five
                                ' more characters, which is exactly "CUST_". The current value is
                                ' passed on with its angle brackets stripped.
                                Dim MergedProductsObject As Object = MergeWordVariableOpportunityLineItemsObjectMutable(app, DocumentVariable.Name.Substring(34), AutoExpandWordTable, DocumentVariable.Value.Replace("<", "").Replace(">", ""), PreferencesPrint)

                                Dim DetailsType As String = MergedProductsObject.GetType().FullName

                                ' A bitmap result leaves the variable unchanged at this point; the
                                ' second pass pastes images.
                                If DetailsType = "System.Drawing.Bitmap" Then
                                Else
                                    DocumentVariable.Value = MergedProductsObject
                                End If

                            ElseIf name = "TBL_CONTACT" Then
                                ' AttachedContactList is a class field that is loaded once: from
                                ' the current company if there is one, otherwise from the current
                                ' opportunity. If there is neither, it stays Nothing.
                                If AttachedContactList Is Nothing Then

                                    If CurrentCompany IsNot Nothing Then
                                        AttachedContactList = CurrentCompany.GetContacts(Nothing)
                                    ElseIf CurrentOpportunity IsNot Nothing Then
                                        AttachedContactList = CurrentOpportunity.GetContacts(Nothing)
                                    End If
                                End If
                                DocumentVariable.Value = MergeWordVariableChildContactList(app, DocumentVariable.Name.Substring(34), AttachedContactList, AutoExpandWordTable, DocumentVariable.Value, PreferencesPrint)
                            ElseIf name = "TBL_OPPORTUNITY" Then
                                ' The opportunity list is cached the same way, but the contact is
                                ' preferred over the company.
                                If AttachedOpportunityList Is Nothing Then
                                    If CurrentContact IsNot Nothing Then
                                        AttachedOpportunityList = CurrentContact.GetOpportunities(Nothing, Nothing)
                                    ElseIf CurrentCompany IsNot Nothing Then
                                        AttachedOpportunityList = CurrentCompany.GetOpportunities(Nothing, Nothing)
                                    End If
                                End If
                                DocumentVariable.Value = MergeWordVariableChildOpportunityList(app, DocumentVariable.Name.Substring(34), AttachedOpportunityList, AutoExpandWordTable, DocumentVariable.Value, PreferencesPrint)
                            Else
                                ' Unlike the named tables above, this call uses Substring(29), so
                                ' any "CUST_" prefix stays in the name that is passed on.
                                DocumentVariable.Value = MergeWordVariableChildLineItems(app, DocumentVariable.Name.Substring(29), AutoExpandWordTable, DocumentVariable.Value, PreferencesPrint)
                            End If
                            ' Clears expansion after each child line-item variable; only the first
                            ' variable of a newly seen table sets it again.
                            AutoExpandWordTable = False
                        ElseIf Not DocumentVariable.Name.IndexOf("[ACTFIELD]OBJ:CHILD_BLOCK:") = -1 Then

                            currentName = String.Empty
                            Dim parameter As String = String.Empty
                            Dim gridType As String = String.Empty
                            Dim value As String = String.Empty
                            Dim TagName As String = String.Empty

                            ' For example,
                            ' "[ACTFIELD]OBJ:CHILD_BLOCK:TBL_CONTACT.{<<A>>&#010;<<B>>}" gives
                            ' gridType "TBL_CONTACT" and TagName "<<A>>&#010;<<B>>". A name
                            ' without a dot makes Substring throw, and the per-variable Catch then
                            ' handles it.
                            value = DocumentVariable.Name.Replace("[ACTFIELD]OBJ:CHILD_BLOCK:", "")
                            gridType = value.Substring(0, value.IndexOf(".")).Trim
                            TagName = value.Substring(value.IndexOf(".") + 1).Replace("{", "").Replace("}", "")
                            Select Case gridType
                                Case "TBL_CONTACT", "CONTACT"
                                    ' "&#32;" stands for a space and "&#010;" separates lines.
                                    ' Split uses text comparison, which is case-insensitive. Each
                                    ' line is merged on its own, then rejoined with CrLf.
                                    TagName = TagName.Replace("&#32;", " ")
                                    Dim contactHardTags() As String = Split(TagName, "&#010;", , 1) '"{Ref.FirstName} {Ref.Surname}": "{Ref.City}, {Ref.State} {Ref.PostCode}": "{Ref.OfficePhoneNumber}"
                                    ' With no current contact, the whole block becomes
                                    ' EmptyReturnString.
                                    If Not CurrentContact Is Nothing Then

                                        Dim iField As Integer = 0
                                        For Each contactHardTag As String In contactHardTags


                                            ' Removes any "#010;" left over without its ampersand,
                                            ' which the Split separator cannot match.
                                            If contactHardTag.Contains("#010;") Then
                                                contactHardTag = contactHardTag.Replace("#010;", "")
                                            End If

                                            ' Text from the first "(" onward is a record selector
                                            ' used only by custom sub-entity blocks, so it is cut
                                            ' off before merging.
                                            If contactHardTag.Contains("(") And contactHardTag.Contains("(") Then
                                                contactHardTag = contactHardTag.Substring(0, contactHardTag.IndexOf("("))
                                            End If

                                            ' The merged line overwrites its own slot in the
                                            ' array, which is why iField counts in step with the
                                            ' loop.
                                            contactHardTags(iField) = MergeStringUsingBrackets(contactHardTag, "<<", ">>", CurrentContact, PreferencesPrint)
                                            iField = iField + 1
                                        Next

                                        Dim tagString As String = String.Empty
                                        For Each tag As String In contactHardTags
                                            tagString += IIf(tagString = String.Empty, "", vbCrLf) + tag
                                        Next

                                        DocumentVariable.Value = tagString
                                    Else
                                        DocumentVariable.Value = EmptyReturnString
                                    End If

                                Case Else

                                    'retrieve owner entity
                                    Dim subEntityManag As CustomSubEntityManager(Of CustomSubEntityGallanex) = CustomSubEntity.GetEntityManager(HostFramework, gridType)

                                    'Support this code if the child block is not attached to a parent object
                                    'Verify that the child block is not on a child user control
                                    Const entityFromListView As Boolean = True

                                    Dim subEntityDetailListSingleParent As CustomEntityList(Of CustomSubEntityGallanex)

                                    ' Because entityFromListView is a constant True, the
                                    ' sub-entities are always read by ParentEntityID equal to the
                                    ' current Entity's ID.
                                    If entityFromListView Then
                                        'entity from the List and load master list
                                        Dim parentEntityID As String = Entity.ID.ToString
                                        Dim filterParent(0) As IFilterCriteria
                                        filterParent(0) = CustomSubEntity.FilterCriteria(subEntityManag, "ParentEntityID", ComparisonFilterCriteria.Operation.Equals, parentEntityID)
                                        subEntityDetailListSingleParent = CustomSubEntity.GetEntityList(subEntityManag, Nothing, filterParent)

                                    Else
                                        Dim currentview As String = HostApplication.CurrentViewName

                                        If currentview = "Act.UI.IContactDetailView" OrElse currentview = "Act.UI.IContactListView" Then
                                            subEntityDetailListSingleParent = CustomSubEntity.GetEntityList(subEntityManag, CurrentContact, Nothing, Nothing)
                                        ElseIf currentview = "Act.UI.ICompanyDetailView" OrElse currentview = "Act.UI.ICompanyListView" Then
                                            subEntityDetailListSingleParent = CustomSubEntity.GetEntityList(subEntityManag, CurrentCompany, Nothing, Nothing)
                                        ElseIf currentview = "Act.UI.IGroupDetailView" OrElse currentview = "Act.UI.IGroupListView" Then
                                            subEntityDetailListSingleParent = CustomSubEntity.GetEntityList(subEntityManag, CurrentGroup, Nothing, Nothing)
                                        ElseIf currentview = "Act.UI.IOpportunityDetailView" OrElse currentview = "Act.UI.IOpportunityView" Then
                                            subEntityDetailListSingleParent = CustomSubEntity.GetEntityList(subEntityManag, CurrentOpportunity, Nothing, Nothing)
                                        Else

                                            subEntityDetailListSingleParent = CustomSubEntity.GetEntityList(subEntityManag, CurrentContact, Nothing, Nothing)

                                        End If
                                    End If

                                    ' If no sub-entity belongs to the parent, the variable keeps
                                    ' its current value, because this If has no Else.
                                    If subEntityDetailListSingleParent.Count > 0 Then
                                        ' The first record is the default source for every line
                                        ' unless a line carries a "(Field=Value)" selector.
                                        Dim subEntityContact As CustomSubEntityGallanex = subEntityDetailListSingleParent(0)
                                        TagName = TagName.Replace("&#32;", " ")
                                        Dim contactHardTags() As String = Split(TagName, "&#010;", , 1) '"{Ref.FirstName} {Ref.Surname}": "{Ref.City}, {Ref.State} {Ref.PostCode}": "{Ref.OfficePhoneNumber}"

                                        Dim iField As Integer = 0

                                        For Each contactHardTag As String In contactHardTags
                                            If contactHardTag.Contains("(") And contactHardTag.Contains("(") Then
                                                ' For example, the line "<<X.Name>>(Type=Home)"
                                                ' gives paramString "Type=Home", so currentName is
                                                ' "Type" and parameter is "Home". A selector without
                                                ' "=" makes Substring throw. When several lines have
                                                ' selectors, the last one decides the record and
                                                ' supplies currentName and parameter for merging.
                                                Dim paramString As String = contactHardTag.Substring(contactHardTag.IndexOf("(")).Replace("(", "").Replace(")", "")
                                                currentName = paramString.Substring(0, paramString.IndexOf("="))
                                                parameter = paramString.Substring(paramString.IndexOf("=") + 1)
                                                ' If the field cannot be resolved, the record is set
                                                ' to Nothing, and the whole block then becomes
                                                ' EmptyReturnString.
                                                Dim fieldD As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(currentName, subEntityManag)
                                                If Not fieldD Is Nothing Then
                                                    Dim filterparamnstring(1) As IFilterCriteria

                                                    If entityFromListView Then
                                                        ' Matches the selector field and value within the
                                                        ' same parent, then takes the first match. No match
                                                        ' also clears the record.
                                                        filterparamnstring(0) = CustomSubEntity.FilterCriteria(subEntityManag, currentName, ComparisonFilterCriteria.Operation.Equals, parameter)
                                                        filterparamnstring(1) = CustomSubEntity.FilterCriteria(subEntityManag, "ParentEntityID", ComparisonFilterCriteria.Operation.Equals, Entity.ID.ToString) 'danger when paremter is name of owner
                                                        subEntityDetailListSingleParent = CustomSubEntity.GetEntityList(subEntityManag, Nothing, filterparamnstring)
                                                    Else
                                                        filterparamnstring(0) = CustomSubEntity.FilterCriteria(subEntityManag, currentName, ComparisonFilterCriteria.Operation.Equals, parameter)

                                                        Dim currentview As String = HostApplication.CurrentViewName

                                                        If currentview = "Act.UI.IContactDetailView" OrElse currentview = "Act.UI.IContactListView" Then
                                                            subEntityDetailListSingleParent = CustomSubEntity.GetEntityList(subEntityManag, CurrentContact, Nothing, filterparamnstring)
                                                        ElseIf currentview = "Act.UI.ICompanyDetailView" OrElse currentview = "Act.UI.ICompanyListView" Then
                                                            subEntityDetailListSingleParent = CustomSubEntity.GetEntityList(subEntityManag, CurrentCompany, Nothing, filterparamnstring)
                                                        ElseIf currentview = "Act.UI.IGroupDetailView" OrElse currentview = "Act.UI.IGroupListView" Then
                                                            subEntityDetailListSingleParent = CustomSubEntity.GetEntityList(subEntityManag, CurrentGroup, Nothing, filterparamnstring)
                                                        ElseIf currentview = "Act.UI.IOpportunityDetailView" OrElse currentview = "Act.UI.IOpportunityView" Then
                                                            subEntityDetailListSingleParent = CustomSubEntity.GetEntityList(subEntityManag, CurrentOpportunity, Nothing, filterparamnstring)
                                                        Else
                                                            subEntityDetailListSingleParent = CustomSubEntity.GetEntityList(subEntityManag, CurrentContact, Nothing, filterparamnstring)
                                                        End If

                                                    End If

                                                    If subEntityDetailListSingleParent.Count > 0 Then
                                                        subEntityContact = subEntityDetailListSingleParent(0)

                                                    Else
                                                        subEntityContact = Nothing
                                                    End If
                                                Else
                                                    subEntityContact = Nothing
                                                End If

                                            End If
                                        Next

                                        ' All lines of the block are merged against this single
                                        ' chosen record.
                                        If Not subEntityContact Is Nothing Then
                                            Dim iTag As Integer = 0
                                            For Each contactHardTag As String In contactHardTags

                                                If contactHardTag.Contains("#010;") Then
                                                    contactHardTag = contactHardTag.Replace("#010;", "")
                                                End If

                                                If contactHardTag.Contains("(") And contactHardTag.Contains("(") Then
                                                    contactHardTag = contactHardTag.Substring(0, contactHardTag.IndexOf("("))
                                                End If

                                                Try
                                                    ' The prefix picks which related record to merge
                                                    ' against, and it always takes the first item of the
                                                    ' related list. An empty list throws, and the Catch
                                                    ' below empties only that line.
                                                    If contactHardTag.StartsWith("<<TBL_CONTACT.") Then
                                                        contactHardTags(iTag) = MergeStringUsingBrackets(contactHardTag, "<<", ">>", subEntityContact.GetContacts(Nothing)(0), PreferencesPrint)
                                                    ElseIf contactHardTag.StartsWith("<<TBL_COMPANY.") Then
                                                        contactHardTags(iTag) = MergeStringUsingBrackets(contactHardTag, "<<", ">>", subEntityContact.GetCompanies(Nothing)(0), PreferencesPrint)
                                                    ElseIf contactHardTag.StartsWith("<<TBL_GROUP.") Then
                                                        contactHardTags(iTag) = MergeStringUsingBrackets(contactHardTag, "<<", ">>", subEntityContact.GetGroups(Nothing)(0), PreferencesPrint)
                                                    ElseIf contactHardTag.StartsWith("<<TBL_OPPORTUNITY.") Then
                                                        contactHardTags(iTag) = MergeStringUsingBrackets(contactHardTag, "<<", ">>", subEntityContact.GetOpportunities(Nothing)(0), PreferencesPrint)
                                                    Else
                                                        ' Lines with no recognised table prefix use the
                                                        ' overload that also receives the sub-entity
                                                        ' manager, the chosen record and the last selector
                                                        ' name and value.
                                                        contactHardTags(iTag) = MergeStringUsingBrackets(contactHardTag, "<<", ">>", CurrentContact, subEntityManag, subEntityContact, currentName, parameter, PreferencesPrint)
                                                    End If
                                                Catch ex As Exception
                                                    contactHardTags(iTag) = EmptyReturnString
                                                End Try

                                                iTag = iTag + 1
                                            Next

                                            Dim tagString As String = String.Empty
                                            For Each tag As String In contactHardTags
                                                tagString += IIf(tagString = String.Empty, "", vbCrLf) + tag
                                            Next

                                            DocumentVariable.Value = tagString
                                        Else
                                            DocumentVariable.Value = EmptyReturnString
                                        End If

                                    End If

                            End Select
                        Else
                            Try
                                ' A plain Act field is set here only when the result is text.
                                ' Bitmap results and text beginning with "{\rtf" keep the
                                ' placeholder value, so the second pass can find that text in the
                                ' document and paste over it.
                                Dim xxx As Object = MergeACTField(DocumentVariable.Name, DocumentVariable.Value, Entity, PreferencesPrint)

                                Dim DetailsType As String = xxx.GetType().FullName

                                If DetailsType = "System.Drawing.Bitmap" Then
                                ElseIf Not xxx.ToString.StartsWith("{\rtf") Then
                                    DocumentVariable.Value = xxx.ToString
                                End If

                            Catch ex As ACTFieldNotFound
                                ' A field that does not exist merges as an empty string instead of
                                ' an error.
                                DocumentVariable.Value = ""
                            Catch ex As Exception
                                LogError.Write(ex, "MergeTemplateWORD")
                                DocumentVariable.Value = ""
                            End Try
                        End If

                    End If
                Catch ie As COMException
                    ' COM errors are shown together with the variable's name. Only "Could not
                    ' merge:" messages are shown to the user; every other exception is logged
                    ' silently.
                    MessageBox.Show(DocumentVariable.Name & " error: " & ie.Message, "InteropServices COMException", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, _
                MessageBoxOptions.ServiceNotification)
                Catch ex As Exception
                    If ex.Message.StartsWith("Could not merge:", StringComparison.Ordinal) Then
                        MessageBox.Show(ex.Message, "Template error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, _
                    MessageBoxOptions.ServiceNotification)
                    Else
                        LogError.Write(ex, "MergeTemplateWORD")
                    End If
                End Try
            Next

            ' Refreshes all DOCVARIABLE fields, so the document text now shows each variable's
            ' current value. The second pass relies on this, because Find searches that visible
            ' text.
            app.ActiveDocument.Fields.Update()

            'Perform merge 
            For Each DocumentVariable As Microsoft.Office.Interop.Word.Variable In app.ActiveDocument.Variables
                If _Progress IsNot Nothing Then
                    _Progress.ProgressBar1.PerformStep()
                End If
                Try
                    ' Every variable is resolved again here, including those set in the first
                    ' pass. An ACTFieldNotFound from this call empties the variable.
                    Dim vField As Object = MergeACTField(DocumentVariable.Name, DocumentVariable.Value, Entity, PreferencesPrint)
                    Dim DetailsType As String = vField.GetType().FullName

                    If DetailsType = "System.Drawing.Bitmap" Then
                        ' Searches for the variable's current text as a plain literal. This is the
                        ' placeholder left in the document by the first pass and made visible by
                        ' Fields.Update.
                        Dim objFind As Object = app.Selection.Find
                        objFind.Text = DocumentVariable.Value
                        objFind.Replacement.Text = ""
                        objFind.Forward = True
                        objFind.Format = False
                        objFind.MatchCase = False
                        objFind.MatchWholeWord = False
                        objFind.MatchWildcards = False
                        objFind.MatchSoundsLike = False
                        objFind.MatchAllWordForms = False

                        ' Each match is selected and replaced by pasting the image from the
                        ' clipboard, so the clipboard's earlier content is overwritten. The loop
                        ' runs until Find finds no more matches.
                        Do While objFind.Execute = True
                            app.Selection.Select()
                            Clipboard.SetImage(vField)
                            ' Blanks the variable so the field itself no longer shows the
                            ' placeholder text.
                            DocumentVariable.Value = " "
                            app.Selection.Paste()
                        Loop
                        objFind = Nothing
                    ElseIf vField.ToString.StartsWith("{\rtf") Then
                        ' RTF results are pasted through the clipboard with Word's default paste,
                        ' so the formatting is kept. The search wraps with wdFindContinue.
                        Dim objFind As Object = app.Selection.Find
                        objFind.Text = DocumentVariable.Value
                        objFind.Wrap = WdFindWrap.wdFindContinue
                        ' Each match of the placeholder is pasted over with the RTF text. Wrapping
                        ' with wdFindContinue lets the search cover text before the starting point
                        ' of the selection.
                        Do While objFind.Execute = True
                            app.Selection.Select()
                            DocumentVariable.Value = " "
                            Clipboard.SetText(vField.ToString, TextDataFormat.Rtf)

                            DocumentVariable.Application.Selection.PasteAndFormat(WdRecoveryType.wdPasteDefault)
                        Loop
                        objFind = Nothing
                    Else
                        ' Text results simply replace the variable's value.
                        DocumentVariable.Value = vField.ToString
                    End If

                Catch ex As ACTFieldNotFound
                    DocumentVariable.Value = ""
                Catch ex As Exception
                    LogError.Write(ex, "MergeTemplateWORD")
                    DocumentVariable.Value = ""
                End Try
            Next

            ' The parts are joined without adding a separator, so SaveAsFilePath must end with
            ' one. For example, "C:\Out\" & "Quote" & ".PDF" gives "C:\Out\Quote.PDF".
            FileSaveAsFilePathAndName = SaveAsFilePath & SaveAsFileName & SaveAsFileExt
            If FileInUse(FileSaveAsFilePathAndName) Then
                ' If that file is in use, a space and a new GUID are added before the extension,
                ' as in "C:\Out\Quote <guid>.PDF", so the locked file is never overwritten.
                FileSaveAsFilePathAndName = SaveAsFilePath & SaveAsFileName & " " & Guid.NewGuid.ToString + SaveAsFileExt
            End If
            ' The document is written in the format chosen from the extension at the top; the
            ' template file on disk is never overwritten by this call.
            app.ActiveDocument.SaveAs(FileName:=FileSaveAsFilePathAndName, FileFormat:=saveFormat, LockComments:=False, Password:="", AddToRecentFiles:=True, WritePassword:="", ReadOnlyRecommended:=False, EmbedTrueTypeFonts:=False, SaveNativePictureFormat:=False, SaveFormsData:=False, SaveAsAOCELetter:=False)

            If Not _Progress Is Nothing Then
                ProgressBarClose()
            End If

            ' The Finally block still closes the document and, when it started Word here, quits it
            ' before the path is returned.
            Return FileSaveAsFilePathAndName

        Catch ex As COMException

            ' After a COMException the function only shows a message and returns nothing
            ' explicitly, so the caller receives Nothing.
            MessageBox.Show(ex.Message, "InteropServices COMException", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, _
        MessageBoxOptions.ServiceNotification)


        Catch ex As Exception
            ' "Could not merge:" errors are shown and likewise return Nothing; all other errors
            ' are logged and return String.Empty.
            If ex.Message.StartsWith("Could not merge:", StringComparison.Ordinal) Then
                MessageBox.Show(ex.Message, "Template error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, _
            MessageBoxOptions.ServiceNotification)

            Else
                LogError.Write(ex, "MergeTemplateWORD")
                Return String.Empty

            End If
        Finally
            Try
                ' Closes without saving changes; errors here, such as when no document was opened,
                ' are ignored.
                app.ActiveDocument.Close(False)
            Catch ex As Exception

            End Try

            If app IsNot Nothing AndAlso Not attachedToRunningWord Then
                ' Quits only the instance started here, never one attached with GetObject.
                app.Quit(Nothing)
            End If
            app = Nothing
            ' ProgressBarClose runs here on every exit, including the early return when no Word
            ' instance is found.
            ProgressBarClose()
        End Try
    End Function

#End Region

End Class
