' Fills a Word template through COM automation and saves the result as a new file. It first makes
' sure each DOCVARIABLE field has a matching document variable, then sets every variable from the
' current contact, custom sub-entities, line-item tables or ordinary ACT fields. Fields.Update
' then puts those values into the document text. A second pass looks up each variable again and
' pastes any bitmap or RTF result over the placeholder text through the clipboard. The save format
' comes from the requested extension, and the Finally block always closes the document and quits
' Word.
Option Explicit On
Imports System.Security.Cryptography.X509Certificates
Imports System.IO
Imports System.Data.SqlClient
Imports Microsoft.Office.Interop.Word
Imports System.Xml
Imports System.Runtime.InteropServices
Imports Microsoft.Office.Interop.Word.WdFieldType
Imports Act.Framework
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities



Partial Class MergeDocuments

    ''' <summary>
    ''' Merge an endorsement template with information from the database to create a Merged word document.
    ''' </summary>
    ''' <param name="TemplatePath">path of word template (only one template at a time) [required]</param>
    ''' <param name="SaveAsFilePath">folder of the merged document [required]</param>
    ''' <param name="SaveAsFileName">file name of the merged document [required]</param>
    ''' <param name="SaveAsFileExt">file type of the merged document [required]</param>
    ''' <remarks>
    ''' Called from ACT! toolbar
    ''' </remarks>
    Public Function MergeTemplateWORD(ByVal TemplatePath As String, ByVal SaveAsFilePath As String, ByVal SaveAsFileName As String, ByVal SaveAsFileExt As String, ByVal AutoExpandWordTable As Boolean) As String


        Dim returnThisFile As String
        ' Declared as Object so that every Word member is resolved at run time through late
        ' binding.
        Dim appWord As Object               ' Word
        Dim FileFormatFlag As WordFileFormat

        ' The match is case-sensitive and expects a leading dot, so ".docx" falls to Case Else and
        ' FileFormatFlag keeps the enum's default value.
        Select Case SaveAsFileExt
            Case ".PDF"
                FileFormatFlag = WordFileFormat.wdFormatPDF
            Case ".HTM", ".HTML"
                FileFormatFlag = WordFileFormat.wdFormatHTML
            Case ".WPA"
                FileFormatFlag = WordFileFormat.wdFormatDocument
            Case ".TPL"
                FileFormatFlag = WordFileFormat.wdFormatDocument
            Case ".TXT"
                FileFormatFlag = WordFileFormat.wdFormatText
            Case ".DOC"
                FileFormatFlag = WordFileFormat.wdFormatDocument
            Case ".DOCX"
                FileFormatFlag = WordFileFormat.wdFormatDocumentDefault
            Case ".RTF"
                FileFormatFlag = WordFileFormat.wdFormatRTF
            Case ".XML"
                FileFormatFlag = WordFileFormat.wdFormatXML
            Case Else
                'NOTHING YET

        End Select

        Try
            If _Progress IsNot Nothing Then
                _Progress.ProgressBar1.Value = 0
                _Progress.Show()
            End If

            ' Starts a new Word instance on each call; the Finally block is what quits it.
            appWord = CreateObject("Word.Application")

            'LOG Files

            If System.IO.File.Exists(LogError.DisplayErrorsFileName) Then
                appWord.visible = True
            End If

            ' Opening the template makes it the ActiveDocument, which every later call uses.
            appWord.Documents.Open(TemplatePath)
            If _Progress IsNot Nothing Then
                ' The maximum is the variable count before the loop below adds more, and both
                ' passes call PerformStep.
                _Progress.ProgressBar1.Maximum = appWord.ActiveDocument.Variables.Count
            End If

            'for special cases like user set text and document to TEMPLATE as form data (not DOCVARIABLE)
            Dim s As String = String.Empty


            'Use when the field property is format TEXT so cursor does not jump around
            For Each m As Field In appWord.ActiveDocument.Fields
                ' A field code such as " DOCVARIABLE [ACTFIELD]X \* MERGEFORMAT " gives
                ' "[ACTFIELD]X". A code with other switches or different spacing keeps that extra
                ' text in the name.
                If m.Code.Text.StartsWith(" DOCVARIABLE ") Then
                    s = m.Code.Text.Replace(" DOCVARIABLE ", "").Replace(" \* MERGEFORMAT ", "")
                    If Not VariableExists(s, appWord.ActiveDocument) Then
                        ' The value is set to the variable's own name, so the field shows readable
                        ' placeholder text that later passes can search for.
                        appWord.ActiveDocument.Variables.Add(Name:=s, Value:=s)
                    End If
                End If
            Next

            ' Records each line-item table type already seen, so auto-expand is turned back on
            ' only for the first variable of each type.
            Dim arlTableNamesAdded As New ArrayList
            ' Keeps the caller's flag, because AutoExpandWordTable is switched off after each
            ' line-item merge.
            Dim autoExpandInEndOfRunProcess As Boolean = AutoExpandWordTable

            For Each var As Variable In appWord.ActiveDocument.Variables
                If _Progress IsNot Nothing Then

                    _Progress.ProgressBar1.PerformStep()
                End If
                Try
                    If VariableExists(var.Name, appWord.ActiveDocument) Then
                        ' IndexOf matches the prefix anywhere, but Substring(34) assumes the
                        ' 33-character prefix starts the name and drops one more separator
                        ' character after it.
                        If var.Name.IndexOf("[ACTFIELD]OBJ:OPPORTUNITYLINEITEM") <> -1 Then 'This is a special case for opportunity line items.
                            var.Value = MergeWordVariableOpportunityLineItemsObjectMutable(appWord, var.Name.Substring(34), AutoExpandWordTable, String.Empty)
                            ' Only the first opportunity line-item variable may expand the table.
                            AutoExpandWordTable = False
                        ElseIf var.Name.IndexOf("[ACTFIELD]OBJ:CHILD_LINEITEM:") <> -1 Then 'This Is a variable that returns a line item.
                            Dim strLiType As String = String.Empty


                            ' The prefix is 29 characters. For
                            ' "[ACTFIELD]OBJ:CHILD_LINEITEM:CUST_ORDERS.NAME" the rest is
                            ' "CUST_ORDERS.NAME", giving type "ORDERS". Without a dot the type
                            ' stays empty, and the empty string is then tracked as its own type.
                            If var.Name.Substring(29).IndexOf(".") <> -1 Then
                                strLiType = var.Name.Substring(29).Substring(0, var.Name.Substring(29).IndexOf(".")).Replace("CUST_", "")
                            End If

                            ' The first variable of a new type restores the original auto-expand
                            ' flag, so each table type can expand once.
                            If Not arlTableNamesAdded.Contains(strLiType) Then
                                arlTableNamesAdded.Add(strLiType)
                                AutoExpandWordTable = autoExpandInEndOfRunProcess
                            End If

                            If strLiType = "PRODUCT_SERVICE" Then
                                ' Substring(34) skips the 29-character prefix plus five
                                ' characters, which lines up with a "CUST_" prefix on the type.
                                ' Angle brackets are removed from the current value before it is
                                ' passed on.
                                var.Value = MergeWordVariableOpportunityLineItemsObjectMutable(appWord, var.Name.Substring(34), AutoExpandWordTable, var.Value.Replace("<", "").Replace(">", ""))
                            Else
                                var.Value = MergeWordVariableChildLineItems(appWord, var.Name.Substring(29), AutoExpandWordTable, var.Value)
                            End If
                            AutoExpandWordTable = False

                        ElseIf var.Name.IndexOf("[ACTFIELD]OBJ:CHILD_BLOCK:") <> -1 Then 'This Is a variable that returns a child block.
                            Dim strACTFieldName As String = String.Empty
                            Dim strACTFieldValue As String = String.Empty
                            Dim strCustomEntityType As String = String.Empty
                            Dim strLookup As String = String.Empty
                            Dim strActFieldNameAndValue As String = String.Empty

                            ' A name like
                            ' "[ACTFIELD]OBJ:CHILD_BLOCK:TBL_CONTACT.{<<Company>>&#010;<<City>>}"
                            ' gives entity "TBL_CONTACT" and lookup "<<Company>>&#010;<<City>>". A
                            ' name with no dot makes Substring throw, and the outer Catch of this
                            ' loop handles it.
                            strActFieldNameAndValue = var.Name.Replace("[ACTFIELD]OBJ:CHILD_BLOCK:", "")
                            strCustomEntityType = strActFieldNameAndValue.Substring(0, strActFieldNameAndValue.IndexOf("."))
                            strLookup = strActFieldNameAndValue.Substring(strActFieldNameAndValue.IndexOf(".") + 1).Replace("{", "").Replace("}", "")

                            Select Case strCustomEntityType
                                Case "TBL_CONTACT" 'Table for company information.

                                    strLookup = strLookup.Replace("&#32;", " ")
                                    ' In the lookup, "&#32;" stands for a space and "&#010;"
                                    ' separates lines. Each line is merged on its own, and the
                                    ' results are joined with new lines.
                                    Dim arrLookup() As String = Split(strLookup, "&#010;", , vbTextCompare)
                                    If CurrentContact IsNot Nothing Then 'Include the company information.
                                        Dim i As Integer = 0
                                        For Each a As String In arrLookup
                                            ' Removes any "#010;" pieces left after the
                                            ' case-insensitive split.
                                            If a.Contains("#010;") Then a = a.Replace("#010;", "")
                                            ' Text from the first "(" onward is a condition, not
                                            ' merge text, so it is cut off before merging.
                                            If a.Contains("(") And a.Contains("(") Then 'See if there is another conditional.
                                                a = a.Substring(0, (a.IndexOf("(")))
                                            End If
                                            arrLookup(i) = MergeStringUsingBrackets(a, "<<", ">>", CurrentContact)
                                            i += 1
                                        Next
                                        Dim strNewACTValue As String = String.Empty
                                        For Each str As String In arrLookup
                                            ' Joins the merged lines with new lines. A separator
                                            ' is skipped while the result is still empty, so ["",
                                            ' "B"] gives "B" and leading empty lines vanish.
                                            strNewACTValue = strNewACTValue + IIf(strNewACTValue = String.Empty, "", vbNewLine) + str
                                        Next
                                        var.Value = strNewACTValue
                                    Else
                                        ' With no current contact the block is replaced by
                                        ' EmptyReturnString.
                                        var.Value = EmptyReturnString
                                    End If

                                Case Else
                                    'Get the entity information 

                                    Dim entMgr As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex) = CustomSubEntity.GetEntityManager(HostFramework, strCustomEntityType)
                                    ' Starts with the first sub-entity of this type for the
                                    ' current contact. The loop below may replace it when a lookup
                                    ' line carries a condition.
                                    Dim entList As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex) = CustomSubEntity.GetEntityList(entMgr, Me.CurrentContact, Nothing, Nothing)
                                    Dim entCustomSub As Gallanex.Common.Classes.CustomSubEntityGallanex = If(entList.Count > 0, entList.Item(0), Nothing)


                                    strLookup = strLookup.Replace("&#32;", " ")
                                    Dim arrLookup() As String = Split(strLookup, "&#010;", , vbTextCompare)
                                    Dim i As Integer = 0
                                    For Each lookupItem As String In arrLookup
                                        ' For "<<Name>>(Status=Open)", fieldToSearchValue is
                                        ' "Status=Open", giving field "Status" and value "Open". A
                                        ' condition with no "=" makes Substring throw.
                                        If lookupItem.Contains("(") And lookupItem.Contains("(") Then 'See if there is another conditional. This one is childrens.
                                            Dim fieldToSearchValue As String = lookupItem.Substring(lookupItem.IndexOf("(")).Replace("(", "").Replace(")", "")
                                            strACTFieldName = fieldToSearchValue.Substring(0, fieldToSearchValue.IndexOf("="))
                                            strACTFieldValue = fieldToSearchValue.Substring(fieldToSearchValue.IndexOf("=") + 1)
                                            'if there is no children, kill it.
                                            Dim fdCheckField As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(strACTFieldName, entMgr)
                                            ' If the field name matches no descriptor, no entity
                                            ' is used and the block becomes EmptyReturnString.
                                            If fdCheckField IsNot Nothing Then

                                                Dim crit(0) As Act.Framework.IFilterCriteria
                                                crit(0) = CustomSubEntity.FilterCriteria(entMgr, strACTFieldName, Global.Act.Framework.ComparisonFilterCriteria.Operation.EqualsTo, strACTFieldValue)
                                                entList = CustomSubEntity.GetEntityList(entMgr, Me.CurrentContact, Nothing, crit)
                                                If entList.Count > 0 Then
                                                    entCustomSub = CType(entList.Item(0), Gallanex.Common.Classes.CustomSubEntityGallanex)
                                                Else
                                                    entCustomSub = Nothing
                                                End If

                                            Else
                                                entCustomSub = Nothing
                                            End If


                                        End If

                                        i += 1
                                    Next

                                    ' Only one entity, the first match, is merged into every line
                                    ' of the block.
                                    If Not (entCustomSub Is Nothing) Then 'Included the customentity (Empty and multiple NOT supported not needed yet.
                                        Dim j As Integer = 0
                                        For Each a As String In arrLookup
                                            If a.Contains("#010;") Then a = a.Replace("#010;", "")
                                            If a.Contains("(") And a.Contains("(") Then 'See if there is another conditional.
                                                a = a.Substring(0, (a.IndexOf("(")))
                                            End If
                                            arrLookup(j) = MergeStringUsingBrackets(a, "<<", ">>", Me.CurrentContact, entMgr, entCustomSub, strACTFieldName, strACTFieldValue)
                                            j += 1
                                        Next
                                        Dim strNewACTValue As String = String.Empty
                                        For Each str As String In arrLookup
                                            strNewACTValue = strNewACTValue + IIf(strNewACTValue = String.Empty, "", vbNewLine) + str
                                        Next
                                        var.Value = strNewACTValue
                                    Else
                                        var.Value = EmptyReturnString
                                    End If

                            End Select
                        Else
                            Try

                                Dim valNewValue As Object
                                ' MergeACTField returns an Object. If it returns Nothing, GetType
                                ' throws and the general Catch below logs the error and blanks the
                                ' variable.
                                valNewValue = MergeACTField(var.Name, var.Value, Entity)
                                Select Case valNewValue.GetType.FullName
                                    ' Bitmaps leave the variable holding its placeholder so the
                                    ' second pass can find the text and paste the image.
                                    Case "System.Drawing.Bitmap"


                                    Case Else

                                        ' RTF results also keep the placeholder and are pasted in
                                        ' the second pass.
                                        If Not valNewValue.ToString.StartsWith("{\rtf") Then
                                            var.Value = valNewValue.ToString
                                        End If

                                End Select
                            Catch exAcTF As [Classes].ExceptionCustom.ACTFieldNotFound
                                ' An unknown ACT field blanks the variable instead of stopping the
                                ' merge.
                                var.Value = ""
                            Catch ex As Exception
                                LogError.Write(ex, "MergeTemplateWORD")
                                var.Value = ""
                            End Try
                        End If
                    End If

                Catch exIOP As System.Runtime.InteropServices.COMException
                    ' A COM error on one variable is shown to the user, and the loop goes on to
                    ' the next variable.
                    System.Windows.Forms.MessageBox.Show(var.Name & " error: " & exIOP.Message, "InteropServices COMException", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.ServiceNotification)
                Catch ex As Exception
                    ' Errors whose message starts with "Could not merge:" describe a template
                    ' problem and are shown. All others are only logged.
                    If ex.Message.StartsWith("Could not merge:", StringComparison.Ordinal) Then
                        System.Windows.Forms.MessageBox.Show(ex.Message, "Template error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.ServiceNotification)
                    Else
                        LogError.Write(ex, "MergeTemplateWORD")
                    End If
                End Try
            Next


            ' Refreshes the DOCVARIABLE fields so the document text holds the merged values. The
            ' Find searches in the second pass rely on this text.
            appWord.ActiveDocument.Fields.Update()
            '------------------------------------------------------------------
            'Handle Ole fields
            'if there are images (logo image) you must call to update before it can be placed on the template
            Dim ActFieldValue As Object
            ' Every variable is passed to MergeACTField again, and any exception simply blanks
            ' that variable.
            For Each var As Variable In appWord.ActiveDocument.Variables
                If _Progress IsNot Nothing Then

                    _Progress.ProgressBar1.PerformStep()
                End If
                Try
                    ActFieldValue = MergeACTField(var.Name, var.Value, Entity)
                    Select Case ActFieldValue.GetType.FullName
                        Case "System.Drawing.Bitmap"
                            ' Searches for the variable's current value, the placeholder left by
                            ' the first pass. Each match is selected and replaced by pasting the
                            ' bitmap from the clipboard.
                            With appWord.Selection.Find
                                .Text = var.Value
                                .Replacement.Text = ""
                                .Forward = True
                                .Format = False
                                .MatchCase = False
                                .MatchWholeWord = False
                                .MatchWildcards = False
                                .MatchSoundsLike = False
                                .MatchAllWordForms = False
                                Do While .Execute = True
                                    appWord.Selection.Select()
                                    Clipboard.SetImage(CType(ActFieldValue, System.Drawing.Bitmap))
                                    ' The variable is set to a single space once a match has been
                                    ' found.
                                    var.Value = " "
                                    appWord.Selection.Paste()
                                Loop
                            End With

                        Case Else
                            If ActFieldValue.ToString.StartsWith("{\rtf") Then

                                With appWord.Selection.Find
                                    .Text = var.Value
                                    ' wdFindContinue wraps the search past the end of the
                                    ' document, so matches before the cursor are found too.
                                    .Wrap = WdFindWrap.wdFindContinue
                                    Do While .Execute = True
                                        appWord.Selection.Select()
                                        var.Value = " "

                                        Clipboard.SetText(ActFieldValue.ToString, TextDataFormat.Rtf)
                                        ' Pastes the RTF from the clipboard over the found text,
                                        ' keeping its formatting.
                                        var.Application.Selection.PasteAndFormat(WdRecoveryType.wdPasteDefault)
                                    Loop
                                End With

                            End If

                    End Select

                Catch exAcTF As [Classes].ExceptionCustom.ACTFieldNotFound
                    var.Value = ""
                Catch ex As Exception
                    var.Value = ""
                End Try
            Next
            ' The parts are joined with no separator added, so SaveAsFilePath must end with one,
            ' as in "C:\Out\" & "Letter" & ".PDF".
            returnThisFile = SaveAsFilePath & SaveAsFileName & SaveAsFileExt
            If Computer.FileInUse(returnThisFile) Then
                ' If that file is in use, a new GUID is added after a space, as in "Letter
                ' <guid>.PDF", so the save does not collide with the open file.
                returnThisFile = SaveAsFilePath & SaveAsFileName & " " & System.Guid.NewGuid.ToString & SaveAsFileExt
            End If

            ' FileFormatFlag decides the output type. For an unrecognised extension it is still
            ' the enum default.
            appWord.ActiveDocument.SaveAs(FileName:=returnThisFile, FileFormat:=FileFormatFlag, LockComments:=False, Password:="", AddToRecentFiles:=True, WritePassword:="", ReadOnlyRecommended:=False, EmbedTrueTypeFonts:=False, SaveNativePictureFormat:=False, SaveFormsData:=False, SaveAsAOCELetter:=False)

            If _Progress IsNot Nothing Then
                ' ProgressBarClose is also called in Finally, so on success it runs twice.
                ProgressBarClose()
            End If

            ' Finally still runs after this Return and closes Word.
            Return returnThisFile

        Catch exIOP As System.Runtime.InteropServices.COMException
            ' After a COM error, or a "Could not merge:" error below, no Return runs, so the
            ' function returns Nothing. Other errors return String.Empty.
            System.Windows.Forms.MessageBox.Show(exIOP.Message, "InteropServices COMException", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.ServiceNotification)
        Catch ex As Exception
            If ex.Message.StartsWith("Could not merge:", StringComparison.Ordinal) Then
                System.Windows.Forms.MessageBox.Show(ex.Message, "Template error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.ServiceNotification)
            Else
                LogError.Write(ex, "MergeTemplateWORD")
                Return String.Empty
            End If
        Finally
            Try
                ' Closes without saving changes to the template. It is wrapped in Try because
                ' there may be no ActiveDocument, for example if the template failed to open.
                appWord.ActiveDocument.Close(False)
            Catch ex As Exception

            End Try

            If appWord IsNot Nothing Then
                ' Quits the Word instance that this call started, even when the merge failed.
                appWord.Quit(Nothing)
            End If
            'releasing Word application from memory
            appWord = Nothing
            ' Called whether or not _Progress is set, unlike the guarded call above.
            ProgressBarClose()

        End Try

    End Function

End Class 'MergeDocument
