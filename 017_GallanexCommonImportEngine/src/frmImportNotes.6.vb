' Imports rows of a DataSet as notes in the host contact framework, using a mapping DataSet to
' decide which import columns go where. For each row, Contact mappings give a key field and value,
' which are used to find matching contacts or to create one with every other Contact-mapped field
' filled in. The remaining mappings supply the note's "Display Date" and "Note Text", and the note
' is then linked to the found or new contacts. The same progress bar, label and cancel flag are
' read and changed row by row while the loop keeps the UI responsive.
Partial Public Class frmImportNotes

    Inherits System.Windows.Forms.Form


#Region "Note Import Logic"

    ''' <summary>
    ''' Works one imported row at a time: find the key, find or create the contact, build the note
    ''' and create it. It returns 0 when the loop finishes or the user stops it, and 1 when an
    ''' exception reaches the outer handler. Any exception not caught by an inner handler ends the
    ''' whole import, so rows after the failing one are never processed.
    ''' </summary>
    Private Function ImportContactData(ByVal dsImportedData As DataSet, ByVal dsMappings As DataSet) As Integer

        ' ==========================================================================================
        Try

            ' Enables the wizard buttons and locks the mapping controls and grid while rows are
            ' imported. Nothing in this method turns these controls back on.
            wizMap.FinishButtonEnabled = DevComponents.DotNetBar.eWizardButtonState.True
            wizMap.BackButtonEnabled = DevComponents.DotNetBar.eWizardButtonState.True
            wizMap.NextButtonEnabled = DevComponents.DotNetBar.eWizardButtonState.True

            btnResetMapping.Enabled = False
            btnImportMapping.Enabled = False
            btnSaveMapping.Enabled = False
            DataGridView1.Enabled = False

            If LogFile Then Log("++++++++++++++++++++++++++++")
            If LogFile Then Log("Contact")
            If LogFile Then Log("++++++++++++++++++++++++++++")


            Dim intReturnValue As Integer = 0

            ' ----------------------------------------------------------------
            ' Progress Bar
            ' ----------------------------------------------------------------

            If LogFile Then Log("Progress Bar Start")

            ' Maximum equals the row count, and the label uses N0 grouping, so 12345 rows show as
            ' "Importing 12,345 records.".
            ProgressBar1.Maximum = dsImportedData.Tables(0).Rows.Count
            ProgressBar1.Value = 0
            ProgressBar1.Visible = True
            lblProgress.Visible = True
            lblProgress.Text = "Importing " & dsImportedData.Tables(0).Rows.Count.ToString("N0") & " records."
            ProgressBar1.Invalidate()

            ' Pumps pending messages once so the bar and label are painted before the long loop
            ' begins.
            System.Windows.Forms.Application.DoEvents()

            If LogFile Then Log("Progress Bar End")

            ' The Static keeps its value across calls, so it is reset here to start the throttle
            ' window from now.
            Static PreviousTime As DateTime
            PreviousTime = Now
            If LogFile Then Log("============================DataRow For")

            For Each drImportedData As DataRow In dsImportedData.Tables(0).Rows

                ' The flag is read only at the start of a row. Answering No clears it and imports
                ' this row. Yes leaves the remaining rows unimported, but the method still returns
                ' 0.
                If Me.CancelImport Then
                    If System.Windows.Forms.MessageBox.Show("Are you sure you want to stop the import?", "Import", Windows.Forms.MessageBoxButtons.YesNo, Windows.Forms.MessageBoxIcon.Question, Windows.Forms.MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                        Exit For
                    Else
                        Me.CancelImport = False
                    End If
                End If

                Me.ProgressBar1.PerformStep()
                Me.ProgressBar1.Invalidate()
                Me.lblProgress.Text = "Importing " + Me.ProgressBar1.Value.ToString("N0") + " of " + dsImportedData.Tables(0).Rows.Count.ToString("N0") + " records."

                ' Large imports pump messages at most once every 5 seconds; for example, 5,000
                ' rows pump only when over 5 seconds have passed since the last pump. Imports of
                ' 1000 rows or fewer pump on every row. Because the cancel flag is read only at
                ' the start of each row, UI events that change it run during these pumps.
                If dsImportedData.Tables(0).Rows.Count > 1000 Then
                    Dim CurrentTime As DateTime = Now
                    Dim TimeDifference As TimeSpan = CurrentTime.Subtract(PreviousTime)
                    If TimeDifference.TotalSeconds > 5 Then
                        System.Windows.Forms.Application.DoEvents()
                        PreviousTime = Now
                    End If
                Else
                    System.Windows.Forms.Application.DoEvents()
                End If

                Static CurrentProgress As DateTime
                CurrentProgress = Now

                ' ----------------------------------------------------------------
                ' Get imported Data For Note
                ' ----------------------------------------------------------------

                Dim strLookupValue As String = Nothing
                Dim strLookupField As String = Nothing

                Try

                    ' The first Contact mapping with a non-empty "Table Fields" value sets the
                    ' key. A Contact row with an empty field still overwrites the value, but the
                    ' loop goes on. For example, Contact rows ("", Email) then (Name, "") give the
                    ' key Email.
                    For Each MappingDataRow As DataRow In dsMappings.Tables(0).Rows

                        Dim strTableName As String = MappingDataRow("Table Name").ToString

                        If MappingDataRow("Table Name").ToString = "Contact" Then
                            strLookupValue = drImportedData.Item(MappingDataRow.Item(0).ToString).ToString
                            strLookupField = MappingDataRow("Table Fields").ToString
                            If strLookupField <> String.Empty Then
                                Exit For
                            End If
                        End If

                    Next

                Catch ex As Exception
                    If LogFile Then Log("--------------ERROR----------------------------------------------------")
                    If LogFile Then Log(ex.Message)
                    If LogFile Then Log(ex.StackTrace)
                    If LogFile Then Log("-----------------------------------------------------------------------")
                    ' A cell that cannot be read lands here. It is then treated like any other
                    ' blank key.
                    strLookupValue = ""
                End Try

                ' In VB a Nothing string compares equal to "", so a row with no Contact mapping at
                ' all also gets this placeholder as its key value.
                If strLookupValue = "" Then strLookupValue = "Gallanex Import Blanks"

                ' This is reached on the first row when no Contact mapping names a field. The
                ' import stops there with a message, before any contact or note is written.
                If strLookupField = "" Then
                    Me.CancelImport = True
                    System.Windows.Forms.MessageBox.Show("You must select at least one field from the parent table.", "Import", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Asterisk)
                    Return False
                End If

                If LogFile Then Log("strLookupValue: " & strLookupValue)

                ' ----------------------------------------------------------------
                ' Does this Contact Exist
                ' ----------------------------------------------------------------
                Dim drField As Act.Framework.Contacts.ContactFieldDescriptor = Nothing
                ' If no descriptor matches the name, the Select below throws, and the outer
                ' handler ends the import.
                drField = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY(strLookupField, Me.gHostApplication.ActFramework)

                ' The two field types that the creation branch converts to numbers use a different
                ' comparison operator from all other fields.
                Dim oper As Act.Framework.Lookups.OperatorEnum
                Select Case drField.ACTFieldType
                    Case CType(7, Act.Framework.Database.FieldDataType), CType(9, Act.Framework.Database.FieldDataType)
                        oper = CType(3, Act.Framework.Lookups.OperatorEnum)
                    Case Else
                        oper = CType(1, Act.Framework.Lookups.OperatorEnum)
                End Select

                Dim criteria() As Act.Framework.Lookups.Criteria
                Dim column As Act.Framework.Lookups.CriteriaColumn
                column = Me.gHostApplication.ActFramework.Lookups.GetCriteriaColumn(drField)
                ' A single criterion compares the key field with the key value using the operator
                ' chosen above.
                criteria = New Act.Framework.Lookups.Criteria() {New Act.Framework.Lookups.Criteria(CType(0, Act.Framework.Lookups.LogicalOperator), 0, 0, column, oper, strLookupValue)}

                Dim lkConList As Act.Framework.Lookups.ContactLookup = Me.gHostApplication.ActFramework.Lookups.LookupContactsReplace(criteria, True, True)
                Dim conList As Act.Framework.Contacts.ContactList = lkConList.GetContacts(Nothing)

                ' Only a lookup with no matches creates a contact. When one or more contacts
                ' match, the whole list is kept, and the note is later linked to every contact in
                ' it.
                If conList.Count = 0 Then

                    Dim conNew As Act.Framework.Contacts.Contact = Me.gHostApplication.ActFramework.Contacts.CreateContact

                    Dim drTarget As Act.Framework.Contacts.ContactFieldDescriptor = Nothing
                    drTarget = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY(strLookupField, Me.gHostApplication.ActFramework)

                    ' A non-numeric key, including the blank placeholder, makes these numeric
                    ' conversions throw. The outer handler catches this and ends the import.
                    Select Case drTarget.ACTFieldType
                        Case CType(9, Act.Framework.Database.FieldDataType)
                            drTarget.SetValue(conNew, Convert.ToDecimal(strLookupValue))

                        Case CType(7, Act.Framework.Database.FieldDataType)
                            drTarget.SetValue(conNew, Convert.ToInt32(strLookupValue))

                        Case Else
                            drTarget.SetValue(conNew, strLookupValue)

                    End Select

                    ' ----------------------------------------------------------------
                    ' Upsert Contact Fields
                    ' ----------------------------------------------------------------
                    If LogFile Then Log("============================Contact For")
                    ' Copies every other Contact mapping onto the new contact. The key field is
                    ' skipped, so the value set just above is not overwritten.
                    For Each drMapping As DataRow In dsMappings.Tables(0).Rows

                        If drMapping("Table Name").ToString = "Contact" And drMapping("Table Fields").ToString <> strLookupField Then

                            ' A failure here is logged and skips only this one field, so one bad
                            ' cell does not stop the contact from being saved.
                            Try
                                Dim drSource As Act.Framework.Contacts.ContactFieldDescriptor = Nothing
                                drSource = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY(drMapping("Table Fields").ToString(), Me.gHostApplication.ActFramework)
                                If drSource IsNot Nothing Then
                                    Select Case drSource.ACTFieldType
                                        Case CType(9, Act.Framework.Database.FieldDataType)
                                            drSource.SetValue(conNew, Convert.ToDecimal(drImportedData.Item(drMapping("Excel Fields"))))

                                        Case CType(7, Act.Framework.Database.FieldDataType)
                                            drSource.SetValue(conNew, Convert.ToInt32(drImportedData.Item(drMapping("Excel Fields"))))

                                        Case Else
                                            drSource.SetValue(conNew, drImportedData.Item(drMapping("Excel Fields")).ToString())

                                    End Select

                                    If LogFile Then Log("AddContact field: " & drSource.ToString & " value: " & drImportedData.Item(drMapping("Excel Fields")).ToString())

                                Else
                                    ' A field name with no descriptor is written to the error log
                                    ' and left unset, and the other fields still get their values.
                                    Gallanex.Common.Utilities.LogError.Write(New Exception("Field  descriptor is empty: " & drMapping("Table Fields").ToString()), "Import Contact Data")
                                End If
                            Catch ex As Exception
                                If LogFile Then Log("--------------ERROR----------------------------------------------------")
                                If LogFile Then Log(ex.Message)
                                If LogFile Then Log(ex.StackTrace)
                                If LogFile Then Log("-----------------------------------------------------------------------")
                            End Try

                        End If
                    Next
                    If LogFile Then Log("============================Contact For End")

                    ' Update must run first so the contact is saved. The lookup list is then
                    ' replaced, so the note links to this new contact only.
                    conNew.Update()
                    conList = Me.gHostApplication.ActFramework.Contacts.GetContactAsContactList(conNew)
                    If LogFile Then Log("Contact Added")

                Else
                    If LogFile Then Log("Contact Found")


                End If

                ' ----------------------------------------------------------------
                ' Insert Note
                ' ----------------------------------------------------------------

                Dim NoteType As New Act.Framework.Notes.NoteType(CType(100, Act.Framework.Notes.SystemNoteType))
                Dim NoteText As String = String.Empty
                ' These defaults stay in place when no mapping supplies a value: the note is dated
                ' now and has empty text.
                Dim NoteDate As DateTime = Now
                Dim EnforceUniqueTopic As Boolean = False
                Dim contactList As Act.Framework.Contacts.ContactList = Nothing
                Dim companyList As Act.Framework.Companies.CompanyList = Nothing
                Dim groupList As Act.Framework.Groups.GroupList = Nothing
                Dim oppList As Act.Framework.Opportunities.OpportunityList = Nothing
                Dim attachment As Act.Framework.SupplementalFiles.Attachment = Nothing
                ' The current user's own record is used as both the note's creator and its owner.
                Dim idMadeByContact As Guid = Me.gHostApplication.ActFramework.Contacts.GetMyRecord.ID
                Dim idOwnerContact As Guid = Me.gHostApplication.ActFramework.Contacts.GetMyRecord.ID
                Dim strImportFieldValue As String
                Dim strImportFieldName As String
                Dim intCounter As Integer

                ' Rows
                If LogFile Then Log("============================ImportRow For")
                ' Note values come from mappings whose second column is not "Contact" and whose
                ' third column is not empty. When two mappings target the same note field, the
                ' later one wins.
                For Each drMapping As DataRow In dsMappings.Tables(0).Rows

                    If drMapping(1).ToString <> "Contact" And drMapping(2).ToString <> "" Then

                        strImportFieldName = Nothing
                        strImportFieldName = drMapping(2).ToString

                        strImportFieldValue = Nothing
                        strImportFieldValue = drMapping(0).ToString

                        If LogFile Then Log("strFieldName: " & strImportFieldName & "  strImportField: " & strImportFieldValue)

                        ' Columns
                        If LogFile Then Log("============================ImportColumn For")
                        For intCounter = 0 To dsImportedData.Tables(0).Columns.Count - 1
                            ' The import column is matched by its Caption against the mapping's
                            ' first column. A caption that matches nothing leaves that note field
                            ' at its default.
                            If dsImportedData.Tables(0).Columns.Item(intCounter).Caption.ToString = strImportFieldValue Then
                                Select Case strImportFieldName
                                    Case "Display Date"
                                        ' A cell that cannot be converted to a date throws here.
                                        ' No inner handler covers this loop, so the outer handler
                                        ' ends the import.
                                        NoteDate = Convert.ToDateTime(drImportedData.Item(intCounter))

                                    Case "Note Text"
                                        NoteText = drImportedData.Item(intCounter).ToString

                                End Select

                            End If

                        Next
                        If LogFile Then Log("============================ImportColumn For End")

                    End If

                Next

                ' ----------------------------------------------------------------
                '  Note
                ' ----------------------------------------------------------------
                Me.gHostApplication.ActFramework.Notes.CreateNote(NoteType, NoteText, NoteDate, EnforceUniqueTopic, conList, groupList, companyList, attachment, idMadeByContact, idOwnerContact)

                ' ----------------------------------------------------------------
                '  End of For
                ' ----------------------------------------------------------------
                If LogFile Then Log("============================ImportRow For End")

                Static PreviousProgressEnd As DateTime
                PreviousProgressEnd = Now
                Dim ProgressDifferenceEnd As TimeSpan = PreviousProgressEnd.Subtract(CurrentProgress)

            Next

            If LogFile Then Log("============================Contact For End")

            ' This line runs after a normal finish and after the user stops the import.
            ProgressBar1.Visible = False
            lblProgress.Visible = False

            Return intReturnValue

        Catch ex As Exception
            If LogFile Then Log("--------------ERROR----------------------------------------------------")
            If LogFile Then Log(ex.Message)
            If LogFile Then Log(ex.StackTrace)
            If LogFile Then Log("-----------------------------------------------------------------------")

            ' The error is also written to the shared error log. The return value of 1 lets the
            ' caller tell a failed import from a finished or stopped one (0).
            Gallanex.Common.Utilities.LogError.Write(ex, "Import Contact Data")
            Return 1

        End Try

    End Function

#End Region

End Class
