' Fills a Word template with Act data through COM interop and saves the result in a chosen format.
' MergeTemplateWORD gets a Word instance, waits for the template file to be free, opens it, and
' turns every DOCVARIABLE field into a document variable whose value starts as its own name. When
' field merging is requested, it resolves Act fields in hyperlink addresses, fills the variables
' in two passes separated by a field update, and merges bracketed tags inside hyperlink fields.
' These steps use the class's shared current-record members and its cached child lists. The file
' is saved under a free name, optionally with an extra RTF copy, and the Finally block closes the
' template, quits a Word it created and closes the progress bar.
Imports DevExpress.XtraPdfViewer
Imports Microsoft.VisualBasic.CallType
Imports Gallanex.Common.Utilities
Imports Microsoft.Office.Interop
Imports PdfMetamorphosis
Imports Gallanex.Common.Classes

Imports System.Data.SqlClient
Imports System.ComponentModel

Imports Gallanex.Common.Classes.ACTData

Imports System.Runtime.InteropServices.Marshal

Imports System.IO


Imports System.Drawing
Imports System.Windows.Forms

Imports Act.Shared
Imports Act.Shared.Collections
Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.Framework.Authorities
Imports Act.Framework.Histories
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.Groups
Imports Act.Framework.Opportunities
Imports Act.Framework.Notes
Imports Act.Framework.Addresses
Imports Act.Framework.Products_and_Services
Imports Act.Framework.Sales_Process
Imports Act.Framework.PayItems
Imports Act.Framework.InvoicePayments
Imports Act.Framework.InvoiceLineItems
Imports Act.Framework.ComparisonFilterCriteria
Imports Act.Framework.Custom_Fields
Imports Act.Framework.Utilities
Imports Act.Framework.CustomEntities
Imports Act.Framework.MutableEntities
Imports Act.Framework.FilterCriteria

Partial Public Class MergeDocuments

#Region "ThirdPartyMerge MergeDocuments"

#Region "Merge Word Document"
  ''' <summary>
  ''' Returns the full path of the saved file. It returns an empty string when no Word instance can
  ''' be obtained or when the template stays locked. Exceptions raised while merging or saving are
  ''' rethrown after the Finally cleanup. SaveAsFilePath is joined to the name without a separator,
  ''' so it must already end with one. SaveAsFileExt must be uppercase and include the dot, because
  ''' the extension checks below compare it exactly.
  ''' </summary>
  Public Function MergeTemplateWORD(ByVal oWord As Object, ByVal TemplatePath As String, ByVal SaveAsFilePath As String, ByVal SaveAsFileName As String, ByVal SaveAsFileExt As String, ByVal AutoExpandWordTable As Boolean, _
                               ByVal PreferencesPrint As PreferencesDataSet, ByVal lMergeFields As Boolean, ByVal SaveRTF As Boolean, ByVal ShowProgress As Boolean) As String

    'Parameters--> path file name for RTF, PDF, HTM
    '   - If path file name is the same and not in use then delete

    Dim lIsNewWordObject As Boolean = False
    ' Set only after the template opens successfully, so an early return does not let the Finally
    ' block close some other document that happens to be active.
    Dim lTemplateOpened As Boolean = False
    ' The Select Case compares exactly, so ".pdf" matches nothing and iEncoding keeps its default
    ' value. The save below reads iEncoding only for .PDF, .DOCX, .DOC, .RTF and .TXT.
    Dim iEncoding As WordFileFormat
    Select Case SaveAsFileExt
      Case ".PDF" : iEncoding = WordFileFormat.wdFormatPDF
      Case ".HTM", ".HTML" : iEncoding = WordFileFormat.wdFormatHTML
      Case ".WPA" : iEncoding = WordFileFormat.wdFormatDocument
      Case ".TPL" : iEncoding = WordFileFormat.wdFormatDocument
      Case ".TXT" : iEncoding = WordFileFormat.wdFormatText
      Case ".DOC" : iEncoding = WordFileFormat.wdFormatDocument
      Case ".DOCX" : iEncoding = WordFileFormat.wdFormatDocumentDefault
      Case ".RTF" : iEncoding = WordFileFormat.wdFormatRTF
      Case ".XML" : iEncoding = WordFileFormat.wdFormatXML
    End Select

    ' The whole merge sits in one Try, so the Finally block releases the template and any Word
    ' created here on every exit path, including the early returns.
    Try
      'Get or create an instance of MS Word through InterOp if not provided
      If oWord Is Nothing Then
          ' If CreateObject fails, a message is shown or the error is logged, and oWord stays
          ' Nothing, so the GetObject fallback below still gets a chance.
          Try
            ' A False flag means the Finally block quits this Word instance. Only an instance
            ' passed in by the caller or already running, flagged True, is left running.
            oWord = CreateObject("Word.Application")
            lIsNewWordObject = False
          Catch oCOMErr1 As System.Runtime.InteropServices.COMException
            MessageBox.Show("Error getting Word Application: " & oCOMErr1.Message, "GetObject:InteropServices COMException", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
          Catch exp As System.Exception
            LogError.Write(exp, "CreateObject:Word.Application.Exception")
          End Try
      Else
        ' A Word instance supplied by the caller is flagged True, so this method never quits it.
        lIsNewWordObject = True
      End If

      ' Reached only when CreateObject produced nothing. It tries to attach to a Word that is
      ' already running.
      If oWord Is Nothing Then
          Try
            ' An already running Word found this way is flagged True, so it is left running when the
            ' merge ends.
            oWord = GetObject(, "Word.Application")
            lIsNewWordObject = True
          Catch oCOMErr1 As System.Runtime.InteropServices.COMException
            MessageBox.Show("Error getting Word Application: " & oCOMErr1.Message, "GetObject:InteropServices COMException", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
          Catch exp As System.Exception
            MessageBox.Show("Error getting Word Application: " & exp.Message, "GetObject:Word.Application.Exception", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
          End Try
      End If

      ' With no Word instance there is nothing to merge. The Finally block still runs, but it has
      ' no Word to quit.
      If oWord Is Nothing Then Return String.Empty

      ' Word is made visible only when the file named by LogError.DisplayErrorsFileName exists;
      ' otherwise its visibility is left as it was.
      If File.Exists(LogError.DisplayErrorsFileName) Then oWord.visible = True

      'Open the template file with macros
      Dim I As Integer = 0
      ' Polls every 100 ms and stops once the counter passes 50. That is at most 51 sleeps, about
      ' 5.1 seconds, before giving up on the lock.
      Do While Computer.FileInUse(TemplatePath)
        Threading.Thread.Sleep(100)
        I += 1
        If I > 50 Then Exit Do
      Loop

      ' Checked again after the loop because the loop may have stopped on the counter rather than
      ' on the file becoming free. In that case the user is told and an empty path is returned.
      If Computer.FileInUse(TemplatePath) Then
        MessageBox.Show(" File is in use: " & TemplatePath, "InteropServices COMException", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Return ""
      Else
        ' The template becomes ActiveDocument, and every later step works through ActiveDocument.
        ' Activating another document in this Word during the merge would redirect those steps.
        oWord.Documents.Open(TemplatePath, ConfirmConversions:=False)
        lTemplateOpened = True
      End If

      'Rename the DOCVARIABLE Fields it must be done before the Variables are added
      Dim RenameVariable As String = String.Empty
      Try
        ' A field coded " DOCVARIABLE X \* MERGEFORMAT " yields the variable name "X". Creating
        ' the variable with value "X" makes the field show its own name until the merge replaces
        ' the value.
        For Each oField As Microsoft.Office.Interop.Word.Field In oWord.ActiveDocument.Fields
          If oField.Code.Text.StartsWith(" DOCVARIABLE ") Then
            RenameVariable = oField.Code.Text.Replace(" DOCVARIABLE ", "").Replace(" \* MERGEFORMAT ", "")
            ' A failing Add, for example for a name the document already holds, is ignored, so the
            ' first variable with that name keeps its value.
            Try
              'Add the Field: DOCVARIABLE with header name to Variable Name: DOCVARIABLE and Variable Value: DOCVARIABLE
              oWord.ActiveDocument.Variables.Add(Name:=RenameVariable, Value:=RenameVariable)
            Catch ex As Exception
            End Try
          End If
        Next
      Finally
      End Try

      'Add child object and merge contact data at the same time
      Dim alChildObjectsAdded As New ArrayList
      ' Keeps the caller's flag, because the AutoExpandWordTable parameter itself is reused below
      ' as a working flag that is switched on and off per child table.
      Dim lAutoExpandWordTable As Boolean = AutoExpandWordTable
      ' This copy is passed unchanged to the opportunity line-item merges, so they see the
      ' caller's flag regardless of the per-table resets.
      Dim lAutoExpandWordTableForVariableLineItemObjects As Boolean = AutoExpandWordTable
      ' When lMergeFields is False, all merging is skipped, and the template is saved with only
      ' the DOCVARIABLE renames applied.
      If lMergeFields Then
        'If true then the user wants to merge all Act! fields that are embedded in Word
        'Structures should already be merged so that links get populated into a Word table
        'Merging the structures again
        'Determine if the Hyper Links are Act! fields
        Try
          ' A hyperlink whose address names a contact field has the address replaced by that
          ' field's merged value. Addresses that do not resolve, or that fail to merge, are left
          ' as they are.
          For Each hyperlink As Microsoft.Office.Interop.Word.Hyperlink In oWord.ActiveDocument.Hyperlinks
            Try
              Dim sACTField As String = hyperlink.Address
              Dim oContactFieldD As ContactFieldDescriptor = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY(sACTField, HostFramework)
              If oContactFieldD IsNot Nothing Then
                hyperlink.Address = MergeACTField("[ACTFIELD]CONTACT " & sACTField, "[ACTFIELD]CONTACT " & sACTField, Entity, PreferencesPrint)
              End If
            Catch ex As Exception
            End Try
          Next
        Finally
        End Try

        Try
          For Each oVariable As Microsoft.Office.Interop.Word.Variable In oWord.ActiveDocument.Variables
            Try
              Dim lInsertChildItem As Boolean = True
              ' "[ACTFIELD]OBJ:OPPORTUNITYLINEITEM" is 33 characters long, so Substring(34) passes
              ' on the text after that prefix and the one character that follows it. This assumes
              ' the prefix starts the name.
              If oVariable.Name.IndexOf("[ACTFIELD]OBJ:OPPORTUNITYLINEITEM") <> -1 Then
                oVariable.Value = MergeWordVariableOpportunityLineItemsObjectMutable(oWord, oVariable.Name.Substring(34), lAutoExpandWordTableForVariableLineItemObjects, String.Empty, PreferencesPrint)
              ElseIf oVariable.Name.IndexOf("[ACTFIELD]TOOLKITEXTENDED_ACTV") <> -1 Then
                Try
                  ' Sets the shared EntityManager to the extended-activity manager before merging.
                  ' The setting remains after this variable, so later merges see it too.
                  EntityManager = Gallanex.Common.Classes.CustomSubEntity.GetEntityManager(HostFramework, Gallanex.Common.Classes.ACTData.GALLANEX_EXTENDED_ACTIVITY)
                  Dim oRetValue = MergeACTField(oVariable.Name, oVariable.Value, Entity, PreferencesPrint)
                  ' A bitmap result is ignored here. An RTF result leaves the value unchanged so
                  ' the second pass can paste it. Any other result becomes the value, padded so
                  ' that it is at least one space long.
                  Select Case oRetValue.GetType.FullName
                    Case "System.Drawing.Bitmap"
                    Case Else
                      If Not oRetValue.ToString.StartsWith("{\rtf") Then oVariable.Value = oRetValue.ToString.PadRight(1, " ")
                  End Select
                Catch ex1 As ExceptionCustom.ACTFieldNotFound
                  oVariable.Value = ""
                Catch ex As Exception
                  LogError.Write(ex, "MergeTemplateWORD")
                  oVariable.Value = ""
                End Try
              ElseIf oVariable.Name.IndexOf("[ACTFIELD]OBJ:CHILD_LINEITEM:") <> -1 Then
                Dim lChildTableIndicator As String = String.Empty
                ' The prefix "[ACTFIELD]OBJ:CHILD_LINEITEM:" is 29 characters long. For
                ' "...CHILD_LINEITEM:CUST_TBL_NOTE.Text" the indicator is "TBL_NOTE". A name
                ' without a dot gives an empty indicator and reaches the final Else branch.
                If oVariable.Name.Substring(29).IndexOf(".") <> -1 Then
                  lChildTableIndicator = oVariable.Name.Substring(29).Substring(0, oVariable.Name.Substring(29).IndexOf(".")).Replace("CUST_", "")
                End If

                ' Only the first variable seen for each child table gets the caller's expand flag.
                ' The reset after the branches turns the flag off, so later variables of the same
                ' table cannot expand it again.
                If Not alChildObjectsAdded.Contains(lChildTableIndicator) Then
                  alChildObjectsAdded.Add(lChildTableIndicator)
                  If lAutoExpandWordTable Then AutoExpandWordTable = True
                End If

                ' Substring(34) skips the 29-character prefix plus five more characters, the
                ' length of "CUST_". The current value, which still holds the variable's name
                ' text, is passed with its angle brackets removed.
                If lChildTableIndicator = "PRODUCT_SERVICE" Then
                  'Pass the PRODUCT_SERVICE name into the product/service object so the matched product/service
                  'short names can be word wrapped or truncated to fit within the document
                  Dim oRetValue = MergeWordVariableOpportunityLineItemsObjectMutable(oWord, oVariable.Name.Substring(34), lAutoExpandWordTableForVariableLineItemObjects, oVariable.Value.Replace("<", "").Replace(">", ""), PreferencesPrint)
                  Select Case oRetValue.GetType.FullName
                    Case "System.Drawing.Bitmap"
                    Case Else
                      oVariable.Value = oRetValue.ToString.PadRight(1, " ")
                  End Select
                ElseIf lChildTableIndicator = "TBL_CONTACT" Then
                  ' The contact list is loaded once, from the current company or else the current
                  ' opportunity, and kept in a shared member. Every later TBL_CONTACT variable
                  ' reuses it, and it stays Nothing if neither record is set.
                  If AttachedContactList Is Nothing Then
                    If CurrentCompany IsNot Nothing Then
                      AttachedContactList = CurrentCompany.GetContacts(Nothing)
                    ElseIf CurrentOpportunity IsNot Nothing Then
                      AttachedContactList = CurrentOpportunity.GetContacts(Nothing)
                    End If
                  End If
                  oVariable.Value = MergeWordVariableChildContactList(oWord, oVariable.Name.Substring(34), AttachedContactList, AutoExpandWordTable, oVariable.Value, PreferencesPrint)
                ElseIf lChildTableIndicator = "TBL_OPPORTUNITY" Then
                  ' The opportunity list is loaded once, from the current contact or else the
                  ' current company, and reused by every later TBL_OPPORTUNITY variable.
                  If AttachedOpportunityList Is Nothing Then
                    If CurrentContact IsNot Nothing Then
                      AttachedOpportunityList = CurrentContact.GetOpportunities(Nothing, Nothing)
                    ElseIf CurrentCompany IsNot Nothing Then
                      AttachedOpportunityList = CurrentCompany.GetOpportunities(Nothing, Nothing)
                    End If
                  End If
                  oVariable.Value = MergeWordVariableChildOpportunityList(oWord, oVariable.Name.Substring(34), AttachedOpportunityList, AutoExpandWordTable, oVariable.Value, PreferencesPrint)
                ElseIf lChildTableIndicator = "OBJ:ACTIVITY" Or lChildTableIndicator = "TOOLKITEXTENDED_ACTV" Then
                  ' Activities are loaded once, filtered on ActivityType equal to 0 and sorted by
                  ' start date ascending. The query takes the contact from
                  ' HostApplication.ApplicationState, while the non-null check is made on
                  ' CurrentContact.
                  If CurrentActivityList Is Nothing Then
                    If CurrentContact IsNot Nothing Then
                      Dim oArrayList As New ArrayList()
                      Dim oActivityFilterArray(0) As IActivityFilterCriteria
                      Dim oFilterActivityType As New ActivityComparisonFilterCriteria(New ActivityFieldDescriptor(ActivityField.ActivityType), ComparisonFilterCriteria.Operation.EqualTo, 0)
                      oArrayList.Add(oFilterActivityType)
                      oArrayList.CopyTo(oActivityFilterArray)

                      Dim oSortFieldDescriptor As New ActivityFieldDescriptor(ActivityField.StartDate)
                      Dim oActivitySortCriteria As New ActivitySortCriteria(oSortFieldDescriptor, ListSortDirection.Ascending)
                      CurrentActivityList = HostFramework.Activities.GetActivitiesForContact(oActivitySortCriteria, oActivityFilterArray, HostApplication.ApplicationState.CurrentContact, FirstInstanceRestriction.NoRestriction)
                    End If
                  End If
                  oVariable.Value = MergeWordVariableChildActivityList(oWord, oVariable.Name.Substring(34), CurrentActivityList, AutoExpandWordTable, oVariable.Value, PreferencesPrint)
                ElseIf lChildTableIndicator = "TBL_NOTE" Then
                  ' Notes are loaded once for the application's current contact. When
                  ' CurrentContact is Nothing, the list stays Nothing and is passed on as Nothing.
                  If CurrentNoteList Is Nothing Then
                    If CurrentContact IsNot Nothing Then
                      CurrentNoteList = HostFramework.Notes.GetNotes(Nothing, HostApplication.ApplicationState.CurrentContact)
                    End If
                  End If
                  oVariable.Value = MergeWordVariableChildNoteList(oWord, oVariable.Name.Substring(34), CurrentNoteList, AutoExpandWordTable, oVariable.Value, PreferencesPrint)
                ElseIf lChildTableIndicator = "TBL_HISTORY" Then
                  If CurrentHistoryList Is Nothing Then
                    If CurrentContact IsNot Nothing Then
                      'Just get the History LetterWriter entries only
                      Dim lFieldIndex As Integer = 0
                      Dim r_isCompletedHistoryFieldD As Act.Framework.Histories.HistoryFieldDescriptor = New Act.Framework.Histories.HistoryFieldDescriptor(Act.Framework.Histories.HistoryField.Category)
                      Dim oArrayList As New ArrayList()
                      Dim oHistoryFilterArray(0) As Act.Framework.IFilterCriteria
                      ' Filters history on Category against "Library Document", using the
                      ' comparison operation cast from 5, and sorts by the CREATE_DATE field
                      ' ascending.
                      Dim oFilterItem As New Act.Framework.ComparisonFilterCriteria(r_isCompletedHistoryFieldD, CType(5, Act.Framework.ComparisonFilterCriteria.Operation), "Library Document")
                      oArrayList.Add(oFilterItem)
                      oArrayList.CopyTo(oHistoryFilterArray)

                      Dim oSortHistoryFieldD As Act.Framework.Histories.HistorySortCriteria() = New Act.Framework.Histories.HistorySortCriteria(0) {}

                      Dim oSortArrayList As New ArrayList()

                      Dim oCreateDateFieldD As HistoryFieldDescriptor = Gallanex.Common.Classes.Histories.GetHistoryFieldDescriptorByANY("CREATE_DATE", HostFramework)
                      Dim oSortCriteria As New Act.Framework.Histories.HistorySortCriteria(oCreateDateFieldD, ListSortDirection.Ascending)
                      oSortArrayList.Add(oSortCriteria)
                      oSortArrayList.CopyTo(oSortHistoryFieldD)

                      ' A failed query is ignored. CurrentHistoryList then stays Nothing, and the
                      ' child history merge receives Nothing.
                      Try
                        CurrentHistoryList = HostFramework.Histories.GetHistories(oSortHistoryFieldD, HostApplication.ApplicationState.CurrentContact, oHistoryFilterArray, False)
                      Catch ex As Exception

                      End Try
                    End If
                  End If
                  oVariable.Value = MergeWordVariableChildHistoryList(oWord, oVariable.Name.Substring(34), CurrentHistoryList, AutoExpandWordTable, oVariable.Value, PreferencesPrint)
                Else
                  ' Unknown child tables go to the generic line-item merge, which receives
                  ' everything after the 29-character prefix, including any "CUST_" part.
                  oVariable.Value = MergeWordVariableChildLineItems(oWord, oVariable.Name.Substring(29), AutoExpandWordTable, oVariable.Value, PreferencesPrint)
                End If

                ' Cleared after every child variable, so only the first variable of a table,
                ' re-armed above, can expand its Word table.
                AutoExpandWordTable = False
              ElseIf oVariable.Name.IndexOf("[ACTFIELD]OBJ:CHILD_BLOCK:") <> -1 Then
                Dim lChildPropertyFilterFieldName As String = String.Empty
                Dim lChildPropertyFilterValue As String = String.Empty
                Dim lChildTableIndicator As String = String.Empty
                Dim lFilterClause As String = String.Empty
                Dim LChildFieldNameList As String = String.Empty
                ' "[ACTFIELD]OBJ:CHILD_BLOCK:TBL_X.{<<A>>&#010;<<B>>}" splits into the indicator
                ' "TBL_X" and the field list "<<A>>&#010;<<B>>" with the braces removed. A name
                ' with no dot makes Substring throw, and the per-variable Catch handles that.
                lFilterClause = oVariable.Name.Replace("[ACTFIELD]OBJ:CHILD_BLOCK:", "")
                lChildTableIndicator = lFilterClause.Substring(0, lFilterClause.IndexOf(".")).Trim()
                LChildFieldNameList = lFilterClause.Substring(lFilterClause.IndexOf(".") + 1).Replace("{", "").Replace("}", "")
                If lChildTableIndicator = "TBL_CONTACT" OrElse lChildTableIndicator = "CONTACT" Then
                  ' In the field list "&#32;" stands for a space and "&#010;" separates lines. The
                  ' split ignores case.
                  LChildFieldNameList = LChildFieldNameList.Replace("&#32;", " ")
                  ' Each piece of the list becomes one output line. A field may carry a "(...)"
                  ' filter suffix, which this contact branch cuts off.
                  Dim LChildFieldNames As String() = Split(LChildFieldNameList, "&#010;", , CompareMethod.Text)
                  If CurrentContact IsNot Nothing Then
                    Dim lIndex As Integer = 0
                    For Each fld In LChildFieldNames
                      If fld.Contains("#010;") Then fld = fld.Replace("#010;", "")
                      ' Both tests check for "(", so any piece containing an opening parenthesis
                      ' is cut at its first "(".
                      If fld.Contains("(") And fld.Contains("(") Then fld = fld.Substring(0, fld.IndexOf("("))
                      LChildFieldNames(lIndex) = MergeStringUsingBrackets(fld, "<<", ">>", CurrentContact, PreferencesPrint)
                      lIndex += 1
                    Next

                    Dim lValue As String = String.Empty
                    For Each lValue1 In LChildFieldNames
                      ' Empty merge results are skipped, so "<<A>>&#010;<<B>>" with an empty A
                      ' produces just B's value, with no blank line.
                      If lValue1 <> String.Empty Then lValue = lValue & IIf(lValue = String.Empty, "", vbCrLf) & lValue1
                    Next
                    oVariable.Value = lValue
                  Else
                    oVariable.Value = EmptyReturnString
                  End If
                Else
                  ' Any other indicator is treated as a custom sub-entity table name, and its rows
                  ' are looked up through that table's entity manager.
                  Dim lChildEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = Gallanex.Common.Classes.CustomSubEntity.GetEntityManager(HostFramework, lChildTableIndicator)
                  Dim oCustomSubEntityChildEntityList As CustomEntityList(Of CustomSubEntityGallanex)
                  ' With a current Entity, rows are the ones whose ParentEntityID equals its ID.
                  ' Without one, rows attached to the record of the active view are used, and any
                  ' view not listed falls back to the current contact.
                  If Entity IsNot Nothing Then
                    Dim oFilterItemArray(0) As IFilterCriteria
                    oFilterItemArray(0) = Gallanex.Common.Classes.CustomSubEntity.FilterCriteria(lChildEntityManager, "ParentEntityID", ComparisonFilterCriteria.Operation.EqualTo, Entity.ID.ToString)
                    oCustomSubEntityChildEntityList = Gallanex.Common.Classes.CustomSubEntity.GetEntityList(lChildEntityManager, Nothing, oFilterItemArray)
                  Else
                    Select Case HostApplication.CurrentViewName
                      Case "Act.UI.IContactDetailView", "Act.UI.IContactListView"
                        oCustomSubEntityChildEntityList = Gallanex.Common.Classes.CustomSubEntity.GetEntityList(lChildEntityManager, CurrentContact, Nothing, Nothing)
                      Case "Act.UI.ICompanyDetailView", "Act.UI.ICompanyListView"
                        oCustomSubEntityChildEntityList = Gallanex.Common.Classes.CustomSubEntity.GetEntityList(lChildEntityManager, CurrentCompany, Nothing, Nothing)
                      Case "Act.UI.IGroupDetailView", "Act.UI.IGroupListView"
                        oCustomSubEntityChildEntityList = Gallanex.Common.Classes.CustomSubEntity.GetEntityList(lChildEntityManager, CurrentGroup, Nothing, Nothing)
                      Case "Act.UI.IOpportunityDetailView", "Act.UI.IOpportunityView"
                        oCustomSubEntityChildEntityList = Gallanex.Common.Classes.CustomSubEntity.GetEntityList(lChildEntityManager, CurrentOpportunity, Nothing, Nothing)
                      Case Else
                        oCustomSubEntityChildEntityList = Gallanex.Common.Classes.CustomSubEntity.GetEntityList(lChildEntityManager, CurrentContact, Nothing, Nothing)
                    End Select
                  End If
                  Dim oEntity As CustomSubEntityGallanex
                  Dim lChildFields As String()
                  ' The first row found becomes the default source. An empty list leaves oEntity
                  ' Nothing, so the variable gets EmptyReturnString.
                  If oCustomSubEntityChildEntityList.Count > 0 Then
                    oEntity = oCustomSubEntityChildEntityList.Item(0)
                    LChildFieldNameList = LChildFieldNameList.Replace("&#32;", " ")
                    lChildFields = Split(LChildFieldNameList, "&#010;", , CompareMethod.Text)
                    Dim I1 As Integer = 0
                    For Each fldName As String In lChildFields
                      ' For "<<Amount>>(Type=Fee)" the filter field is "Type" and the value is
                      ' "Fee". The text must contain "=" for the two Substring calls to succeed.
                      If fldName.Contains("(") And fldName.Contains("(") Then
                        Dim filter As String = fldName.Substring(fldName.IndexOf("(")).Replace("(", "").Replace(")", "")
                        lChildPropertyFilterFieldName = filter.Substring(0, filter.IndexOf("="))
                        lChildPropertyFilterValue = filter.Substring(filter.IndexOf("=") + 1)
                        ' If the filter names a field the manager does not know, oEntity becomes
                        ' Nothing, and the whole block is emptied.
                        Dim oChildEntityFieldDesc As CustomEntityFieldDescriptor = Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByANYString(lChildPropertyFilterFieldName, lChildEntityManager)
                        If oChildEntityFieldDesc IsNot Nothing Then
                          Dim oFilterItemArray(1) As IFilterCriteria
                          ' The filter is combined with the same parent or view restriction used
                          ' for the default lookup, so the filtered row still belongs to the
                          ' current record.
                          If Entity IsNot Nothing Then
                            oFilterItemArray(0) = Gallanex.Common.Classes.CustomSubEntity.FilterCriteria(lChildEntityManager, lChildPropertyFilterFieldName, ComparisonFilterCriteria.Operation.EqualTo, lChildPropertyFilterValue)
                            oFilterItemArray(1) = Gallanex.Common.Classes.CustomSubEntity.FilterCriteria(lChildEntityManager, "ParentEntityID", ComparisonFilterCriteria.Operation.EqualTo, Entity.ID.ToString)
                            oCustomSubEntityChildEntityList = Gallanex.Common.Classes.CustomSubEntity.GetEntityList(lChildEntityManager, Nothing, oFilterItemArray)
                          Else
                            oFilterItemArray(0) = Gallanex.Common.Classes.CustomSubEntity.FilterCriteria(lChildEntityManager, lChildPropertyFilterFieldName, ComparisonFilterCriteria.Operation.EqualTo, lChildPropertyFilterValue)
                            Select Case HostApplication.CurrentViewName
                              Case "Act.UI.IContactDetailView", "Act.UI.IContactListView"
                                oCustomSubEntityChildEntityList = Gallanex.Common.Classes.CustomSubEntity.GetEntityList(lChildEntityManager, CurrentContact, Nothing, oFilterItemArray)
                              Case "Act.UI.ICompanyDetailView", "Act.UI.ICompanyListView"
                                oCustomSubEntityChildEntityList = Gallanex.Common.Classes.CustomSubEntity.GetEntityList(lChildEntityManager, CurrentCompany, Nothing, oFilterItemArray)
                              Case "Act.UI.IGroupDetailView", "Act.UI.IGroupListView"
                                oCustomSubEntityChildEntityList = Gallanex.Common.Classes.CustomSubEntity.GetEntityList(lChildEntityManager, CurrentGroup, Nothing, oFilterItemArray)
                              Case "Act.UI.IOpportunityDetailView", "Act.UI.IOpportunityView"
                                oCustomSubEntityChildEntityList = Gallanex.Common.Classes.CustomSubEntity.GetEntityList(lChildEntityManager, CurrentOpportunity, Nothing, oFilterItemArray)
                              Case Else
                                oCustomSubEntityChildEntityList = Gallanex.Common.Classes.CustomSubEntity.GetEntityList(lChildEntityManager, CurrentContact, Nothing, oFilterItemArray)
                            End Select
                          End If

                          ' Each field with a filter re-queries and overwrites oEntity, so the
                          ' last filtered field in the list decides which row feeds every field.
                          If oCustomSubEntityChildEntityList.Count > 0 Then
                            oEntity = oCustomSubEntityChildEntityList.Item(0)
                          Else
                            oEntity = Nothing
                          End If
                        Else
                          oEntity = Nothing
                        End If
                      End If
                    Next
                  End If

                  If oEntity IsNot Nothing Then
                    Dim lIndex As Integer = 0
                    For Each fld In lChildFields
                      If fld.Contains("#010;") Then fld = fld.Replace("#010;", "")
                      If fld.Contains("(") And fld.Contains("(") Then fld = fld.Substring(0, fld.IndexOf("("))
                      Try
                        ' Fields prefixed with another table are merged against the first record
                        ' of that kind linked to the row. If no record is linked, the indexing
                        ' throws, and that field becomes EmptyReturnString.
                        If fld.StartsWith("<<TBL_CONTACT.") Then
                          lChildFields(lIndex) = MergeStringUsingBrackets(fld, "<<", ">>", oEntity.GetContacts(Nothing)(0), PreferencesPrint)
                        ElseIf fld.StartsWith("<<TBL_COMPANY.") Then
                          lChildFields(lIndex) = MergeStringUsingBrackets(fld, "<<", ">>", oEntity.GetCompanies(Nothing)(0), PreferencesPrint)
                        ElseIf fld.StartsWith("<<TBL_GROUP.") Then
                          lChildFields(lIndex) = MergeStringUsingBrackets(fld, "<<", ">>", oEntity.GetGroups(Nothing)(0), PreferencesPrint)
                        ElseIf fld.StartsWith("<<TBL_OPPORTUNITY.") Then
                          lChildFields(lIndex) = MergeStringUsingBrackets(fld, "<<", ">>", oEntity.GetOpportunities(Nothing)(0), PreferencesPrint)
                        Else
                          lChildFields(lIndex) = MergeStringUsingBrackets(fld, "<<", ">>", CurrentContact, lChildEntityManager, oEntity, lChildPropertyFilterFieldName, lChildPropertyFilterValue, PreferencesPrint)
                        End If
                      Catch ex As Exception
                        lChildFields(lIndex) = EmptyReturnString
                      End Try

                      lIndex += 1
                    Next

                    ' Unlike the contact branch, this join keeps empty results, so each field in
                    ' the list keeps its own line.
                    Dim lValue As String = String.Empty
                    For Each lValue1 In lChildFields
                      lValue = lValue & IIf(lValue = String.Empty, "", vbCrLf) & lValue1
                    Next
                    oVariable.Value = lValue
                  Else
                    oVariable.Value = EmptyReturnString
                  End If
                End If
              Else
                Try
                  ' MergeACTField receives the variable's name and current value, which still
                  ' equals the name after the renaming step.
                  Dim oRetValue = MergeACTField(oVariable.Name, oVariable.Value, Entity, PreferencesPrint)
                  Select Case oRetValue.GetType.FullName
                    Case "System.Drawing.Bitmap"
                      ' Execute only finds text here; the Replacement text is never applied. Each
                      ' occurrence of the placeholder is selected and overwritten by pasting the
                      ' bitmap from the clipboard. The loop ends when no occurrence is left, and
                      ' the user's clipboard content is replaced.
                      Dim oFind = oWord.Selection.Find
                      oFind.Text = oVariable.Value
                      oFind.Replacement.Text = oVariable.Name
                      oFind.Forward = True
                      oFind.Format = False
                      oFind.MatchCase = False
                      oFind.MatchWholeWord = False
                      oFind.MatchWildcards = False
                      oFind.MatchSoundsLike = False
                      oFind.MatchAllWordForms = False
                      oFind.Wrap = Microsoft.Office.Interop.Word.WdFindWrap.wdFindContinue
                      While oFind.Execute = True
                        oWord.Selection.Select()
                        System.Windows.Forms.Clipboard.SetImage(oRetValue)
                        ' Setting the value to the name lets the second pass find the field's
                        ' displayed text again after the field update.
                        oVariable.Value = oVariable.Name
                        oWord.Selection.Paste()
                      End While
                      oFind = Nothing
                    Case Else
                      ' RTF text is deliberately not stored here. The value keeps its placeholder
                      ' so that the second pass can locate it and paste formatted text.
                      If Not oRetValue.ToString.StartsWith("{\rtf") Then oVariable.Value = oRetValue.ToString.PadRight(1, " ")
                  End Select
                Catch ex1 As ExceptionCustom.ACTFieldNotFound
                  oVariable.Value = ""
                Catch ex As Exception
                  LogError.Write(ex, "MergeTemplateWORD")
                  oVariable.Value = ""
                End Try
              End If
            Catch comEx As System.Runtime.InteropServices.COMException
              ' A COM error on one variable is reported, and the loop goes on to the next
              ' variable.
              MessageBox.Show(oVariable.Name & " error: " & comEx.Message, "InteropServices COMException", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Catch lException As Exception
              ' Errors whose message starts with "Could not merge:" are shown to the user, and the
              ' rest are logged. The loop continues in both cases.
              If lException.Message.StartsWith("Could not merge:", StringComparison.Ordinal) Then   'If the template is forced to use an unresolved object in an unknown mail merge then quit the print.
                MessageBox.Show(lException.Message, "Template error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
              Else
                LogError.Write(lException, "MergeTemplateWORD")
              End If
            End Try
          Next
        Finally
        End Try

        ' Refreshes the DOCVARIABLE fields so the document displays the values just assigned. The
        ' second pass's text searches depend on this displayed text.
        oWord.ActiveDocument.Fields.Update()
        Try
          For Each oVariable1 As Microsoft.Office.Interop.Word.Variable In oWord.ActiveDocument.Variables
            Try
              ' Every variable, including those filled by the child branches, goes through
              ' MergeACTField again. Its value is replaced by the result, or set to an empty
              ' string when the merge throws.
              Dim oRetValue = MergeACTField(oVariable1.Name, oVariable1.Value, Entity, PreferencesPrint)
              Select Case oRetValue.GetType.FullName
                Case "System.Drawing.Bitmap"
                  ' After the update, a bitmap variable's field shows its name, so the search
                  ' looks for the name. Each match is replaced by the pasted image, and the value
                  ' becomes a single space.
                  Dim oFind = oWord.Selection.Find
                  oFind.Text = oVariable1.Name
                  oFind.Replacement.Text = ""
                  oFind.Forward = True
                  oFind.Format = False
                  oFind.MatchCase = False
                  oFind.MatchWholeWord = False
                  oFind.MatchWildcards = False
                  oFind.MatchSoundsLike = False
                  oFind.MatchAllWordForms = False
                  oFind.Wrap = Microsoft.Office.Interop.Word.WdFindWrap.wdFindContinue
                  While oFind.Execute = True
                    oWord.Selection.Select()
                    System.Windows.Forms.Clipboard.SetImage(oRetValue)
                    oVariable1.Value = " "
                    oWord.Selection.Paste()
                  End While
                  oFind = Nothing
                Case Else
                  ' The field still shows the placeholder value left by the first pass. Each match
                  ' is overwritten by pasting the RTF from the clipboard with its formatting.
                  If oRetValue.ToString.StartsWith("{\rtf") Then
                    Dim oFind = oWord.Selection.Find
                    oFind.Text = oVariable1.Value
                    oFind.Wrap = Microsoft.Office.Interop.Word.WdFindWrap.wdFindContinue
                    While oFind.Execute = True
                      oWord.Selection.Select()
                      oVariable1.Value = " "
                      System.Windows.Forms.Clipboard.SetText(oRetValue.ToString, System.Windows.Forms.TextDataFormat.Rtf)
                      oVariable1.Application.Selection.PasteAndFormat(Microsoft.Office.Interop.Word.WdRecoveryType.wdPasteDefault)
                    End While
                    oFind = Nothing
                  Else
                    ' Plain results are stored at least one character long, because PadRight(1)
                    ' turns an empty result into a single space.
                    oVariable1.Value = oRetValue.ToString.PadRight(1, " ")
                  End If
              End Select
            Catch ex1 As ExceptionCustom.ACTFieldNotFound
              oVariable1.Value = ""
            Catch ex As Exception
              LogError.Write(ex, "MergeTemplateWORD")
              oVariable1.Value = ""
            End Try
          Next
        Finally
        End Try

        Try
          ' Hyperlink field codes are merged against CurrentContact using "<" and ">" tags.
          ' Percent-encoded brackets ("%3c" and "%3e") are also handled, because a URL may hold
          ' its tags in encoded form.
          For Each oField As Microsoft.Office.Interop.Word.Field In oWord.ActiveDocument.Fields
            'Attempt to parse out the merge fields in Hyperlinks
            If oField.Type = Microsoft.Office.Interop.Word.WdFieldType.wdFieldHyperlink Then
              oField.Code.Text = MergeStringUsingBrackets(oField.Code.Text, "<", ">", CurrentContact, PreferencesPrint)
              If oField.Code.Text.Contains("%3c") Then
                oField.Code.Text = MergeStringUsingBrackets(oField.Code.Text, "%3c", "%3e", CurrentContact, PreferencesPrint)
              End If
            End If
          Next
        Finally
        End Try
      End If

      ' The document is saved with SaveAs2. .PDF, .DOCX, .DOC, .RTF and .TXT use the mapped
      ' format; every other extension, including .HTM and .XML, is saved with the literal format
      ' 10 instead of iEncoding.
      Dim lTemplateSaveAsName As String = SaveAsFilePath & SaveAsFileName & SaveAsFileExt

      'lTemplateSaveAsName should not be in use.
      If Computer.FileInUse(lTemplateSaveAsName) Then
        ' A locked target gets the current date and time added to its name, with "/" replaced by
        ' "-" and ":" by "_" so the name is valid. If that name already exists, a GUID is used
        ' instead.
        lTemplateSaveAsName = SaveAsFilePath & SaveAsFileName & " " & Date.Now.ToString.Replace("/", "-").Replace(":", "_") & SaveAsFileExt
        If File.Exists(lTemplateSaveAsName) Then lTemplateSaveAsName = SaveAsFilePath & SaveAsFileName & " " & System.Guid.NewGuid.ToString & SaveAsFileExt
      Else
        ' A free target is deleted first so SaveAs2 can write a new file under the exact requested
        ' name.
        File.Delete(lTemplateSaveAsName)
      End If

      'Saving document to SaveAs file name
      oWord.ActiveDocument.SaveAs2(FileName:=lTemplateSaveAsName, FileFormat:=If(SaveAsFileExt = ".PDF" OrElse SaveAsFileExt = ".DOCX" OrElse SaveAsFileExt = ".DOC" OrElse SaveAsFileExt = ".RTF" OrElse SaveAsFileExt = ".TXT", CInt(iEncoding), 10))

      ' The extra RTF copy is written next to the saved file under the same base name. It is
      ' skipped when the main file is already .RTF, because the copy would then target the same
      ' name.
      If SaveRTF Then
        If Not lTemplateSaveAsName.ToUpper.EndsWith(".RTF") Then
          Dim lSpecialRTFFileName As String = (Computer.JustPath(lTemplateSaveAsName) & "\") & Computer.JustFileNameNoExt(lTemplateSaveAsName) & ".RTF"
          oWord.ActiveDocument.SaveAs(FileName:=lSpecialRTFFileName, FileFormat:=WordFileFormat.wdFormatRTF, LockComments:=False, Password:="", AddToRecentFiles:=True, WritePassword:="", ReadOnlyRecommended:=False, EmbedTrueTypeFonts:=False, SaveNativePictureFormat:=False, _
                                                                                                                                SaveFormsData:=False, SaveAsAOCELetter:=False)
        End If

      End If

      ' Returns the name actually used, which may carry a timestamp or GUID when the requested
      ' file was locked.
      Return lTemplateSaveAsName
    Catch ex As System.Runtime.InteropServices.COMException
      ' Both handlers rethrow, so callers see the failure only after the Finally block has closed
      ' the template and quit any Word created here.
      Throw ex
    Catch ex As System.Exception
      Throw ex
    Finally
      ' The Finally block also runs on the early returns above. Only the template opened here is
      ' closed, without saving further changes; other documents of a running Word stay open.
      If oWord IsNot Nothing Then
        Try
          ' If Close throws, the rethrow leaves the Finally block early, so Quit and
          ' ProgressBarClose are not reached in that case.
          If lTemplateOpened Then oWord.ActiveDocument.Close(False)
        Catch ex As System.Exception
          Throw ex
        End Try

        ' False marks a Word instance this method created with CreateObject, so only that instance
        ' is shut down.
        If lIsNewWordObject = False Then
          oWord.Quit(Nothing)
          oWord = Nothing
        End If
      End If

      ' Runs on normal returns, early returns and rethrown errors, unless closing the template
      ' throws first.
      ProgressBarClose()
    End Try
  End Function
#End Region

#End Region

End Class
