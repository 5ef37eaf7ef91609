' Copies the rows of the first table of an imported DataSet into new records of an Act framework
' custom sub-entity, and links each record to a company that is found or created from the mapped
' company column. A mapping DataSet drives the run. Its rows pair a spreadsheet column with a
' target table and field. The "Company" rows choose the company lookup field and the values for
' any new company, and the other rows fill the sub-record's fields according to their data type.
' Each row is looked up, linked, filled and saved in turn, while a progress bar and label advance
' and Application.DoEvents lets the CancelImport flag be raised from the UI between rows. Field
' conversion failures and failed saves are counted and reported through TrackError without
' stopping the loop, and the LogFile flag switches on a detailed Log trace.
Option Explicit On

Partial Public Class frmImportNotes
    Inherits System.Windows.Forms.Form

#Region "Methods"

    ''' <summary>
    ''' Imports each spreadsheet row as one new sub-record linked to a company. Returns the number
    ''' of fields that could not be set plus rows that could not be saved, 0 when stopped for a
    ''' missing company mapping, or 1 on an
    ''' unexpected failure.
    ''' </summary>
    Private Function ImportCompanyData(ByVal dsImportedData As DataSet, ByVal dsMappings As DataSet) As Integer
        ' Puts the form into import mode: the wizard's finish, back and next buttons are enabled,
        ' and the mapping buttons and grid are disabled. Nothing in this method turns the mapping
        ' controls back on, on any return path.
        Try
            wizMap.FinishButtonEnabled = DevComponents.DotNetBar.eWizardButtonState.True
            wizMap.BackButtonEnabled = DevComponents.DotNetBar.eWizardButtonState.True
            wizMap.NextButtonEnabled = DevComponents.DotNetBar.eWizardButtonState.True
            btnResetMapping.Enabled = False
            btnImportMapping.Enabled = False
            btnSaveMapping.Enabled = False
            DataGridView1.Enabled = False
            If LogFile Then Log("++++++++++++++++++++++++++++")
            If LogFile Then Log("Company")
            If LogFile Then Log("++++++++++++++++++++++++++++")

            ' Counts both per-field conversion failures and failed row saves. It is also the
            ' running number prefixed to each TrackError message, so the first failure is reported
            ' as "1. ..." and the second as "2. ...".
            Dim errorCount As Integer = 0
            Dim cElement As Act.Framework.CustomEntities.CustomEntityDescriptor = Nothing
            ' cElement was just set to Nothing, so this test always passes and the descriptor is
            ' always fetched for the table named by gStrTableName.
            If cElement Is Nothing Then
                cElement = Gallanex.Common.Classes.CustomSubEntity.GetCustomEntityDescriptor(Me.gHostApplication.ActFramework, gStrTableName)
            End If
            If LogFile Then Log("EntityDescriptor: " & cElement.Name.ToString)
            ' The manager obtained here is used for the rest of the method, both to build the
            ' entity list and to resolve target field descriptors by name or alias.
            Dim csmSender As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex) = gHostApplication.ActFramework.CustomEntities.GetSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)(cElement)
            If LogFile Then Log("----------------------------")
            Dim bs As New BindingSource

            ' New records are created through a BindingSource over this list, so bs.AddNew below
            ' yields a typed CustomSubEntityGallanex for each imported row.
            Dim clist As Act.Framework.CustomEntities.CustomEntityList(Of Gallanex.Common.Classes.CustomSubEntityGallanex) = Gallanex.Common.Classes.CustomSubEntity.GetEntityList(csmSender, Nothing, Nothing)
            If LogFile Then Log("----------------------------")
            bs.DataSource = clist
            ' The maximum is the number of imported rows, and PerformStep is called once per row,
            ' so Value tracks progress according to the bar's Step setting.
            ProgressBar1.Maximum = dsImportedData.Tables(0).Rows.Count
            ProgressBar1.Value = 0
            ProgressBar1.Visible = True
            lblProgress.Visible = True
            lblProgress.Text = "Importing " & dsImportedData.Tables(0).Rows.Count.ToString & " records."
            ProgressBar1.Invalidate()
            ' DoEvents repaints the bar and label here and again inside the loop. Because the
            ' import runs on the UI thread, it is what lets UI events set CancelImport while rows
            ' are processed.
            Application.DoEvents()

            If LogFile Then Log("============================DataRow For")
            For Each DataRowFields As DataRow In dsImportedData.Tables(0).Rows
                ' A cancel request is confirmed with a Yes/No prompt whose default is No. Yes
                ' leaves the loop and still returns the errors counted so far. No clears the flag
                ' and continues with this row.
                If CancelImport Then
                    If MessageBox.Show("Are you sure you want to stop the import?", "Import", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then Exit For
                    CancelImport = False
                End If
                If LogFile Then Log("Row: " & DataRowFields.ToString)
                ProgressBar1.PerformStep()
                ProgressBar1.Invalidate()
                lblProgress.Text = "Importing " & ProgressBar1.Value.ToString("N0") & " of " & dsImportedData.Tables(0).Rows.Count.ToString("N0") & " records."
                Application.DoEvents()

                ' A new sub-record is created for every row that reaches this point, before the
                ' company mapping is checked. It is only saved by imp.Update at the end of the
                ' row.
                Dim imp As Gallanex.Common.Classes.CustomSubEntityGallanex = DirectCast(bs.AddNew, Gallanex.Common.Classes.CustomSubEntityGallanex)

                Dim strCompanyName As String = Nothing
                Dim strCompanyField As String = Nothing
                Try
                    ' Uses the first mapping row whose "Table Name" is "Company". Its "Table
                    ' Fields" value is the company lookup field, and its column 0 names the
                    ' spreadsheet column holding the company value. If no mapping row targets
                    ' Company, both strings stay Nothing.
                    For Each dr As DataRow In dsMappings.Tables(0).Rows
                        Dim d As String = dr.Item("Table Name").ToString
                        If dr.Item("Table Name").ToString = "Company" Then
                            strCompanyField = dr.Item("Table Fields").ToString
                            ' CStr on a DBNull cell throws, and the handler below turns that into
                            ' an empty company name. strCompanyField is already set by then, so
                            ' the row continues with the blank-name fallback.
                            strCompanyName = CStr(DataRowFields.Item(dr(0).ToString))
                            Exit For
                        End If
                    Next
                Catch ex As Exception
                    If LogFile Then Log("--------------ERROR----------------------------------------------------")
                    If LogFile Then Log(ex.Message)
                    If LogFile Then Log(ex.StackTrace)
                    If LogFile Then Log("-----------------------------------------------------------------------")
                    strCompanyName = ""

                End Try
                ' In Visual Basic, both Nothing and an empty string compare equal to "". A missing
                ' or empty company value therefore becomes the fixed name "Gallanex Import
                ' Blanks", and every such row is linked to the one company with that name.
                If strCompanyName = "" Then strCompanyName = "Gallanex Import Blanks"
                ' Reached when no mapping row targets Company. The check runs on every row, but
                ' the mappings never change, so it stops on the first row: it sets CancelImport
                ' and returns 0 without saving that row.
                If strCompanyField = "" Then
                    CancelImport = True
                    MessageBox.Show("You must select at least one field from the parent table.", "Import", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    Return 0
                End If
                If LogFile Then Log("strLookupValue: " & strCompanyName)
                Dim clookup As Act.Framework.Lookups.CompanyLookup = Nothing
                Dim lOperator As Act.Framework.Lookups.OperatorEnum = Act.Framework.Lookups.OperatorEnum.Equal
                Dim ctFieldDesc As Act.Framework.Companies.CompanyFieldDescriptor = Nothing
                ' The descriptor is resolved from the mapped field text. The Equal criterion below
                ' matches companies whose value in this field is exactly strCompanyName.
                ctFieldDesc = Gallanex.Common.Classes.Companies.GetCompanyFieldDescriptorByANY(strCompanyField, gHostApplication.ActFramework)
                If LogFile Then Log("FieldDescriptor: " & ctFieldDesc.ToString)
                Dim f As Act.Framework.Lookups.CriteriaColumn = gHostApplication.ActFramework.Lookups.GetCriteriaColumn(ctFieldDesc)
                Dim criteria As Act.Framework.Lookups.Criteria() = New Act.Framework.Lookups.Criteria() {New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.And, 0, 0, f, lOperator, strCompanyName)}
                ' LookupCompaniesReplace builds a fresh lookup from the single-criterion array,
                ' and GetCompanies(Nothing) returns the matching companies.
                clookup = gHostApplication.ActFramework.Lookups.LookupCompaniesReplace(criteria)
                If LogFile Then Log("clookup: " & clookup.ToString)
                Dim compList As Act.Framework.Companies.CompanyList = clookup.GetCompanies(Nothing)
                If LogFile Then Log("cList: " & compList.ToString)
                ' With no match, a company is created. With one or more matches, the record is
                ' linked to compList(0) only, so duplicate values in the lookup field always
                ' resolve to the first company returned.
                If (compList.Count = 0) Then
                    Dim compan As Act.Framework.Companies.Company = gHostApplication.ActFramework.Companies.CreateCompany
                    ctFieldDesc = Nothing
                    ctFieldDesc = Gallanex.Common.Classes.Companies.GetCompanyFieldDescriptorByANY(strCompanyField, gHostApplication.ActFramework)
                    ' Writes the searched value into the lookup field of the new company; for
                    ' example, a row whose company value is "North Depot" creates a company whose
                    ' lookup field holds "North Depot".
                    ctFieldDesc.SetValue(compan, strCompanyName)
                    If LogFile Then Log("============================Company For")
                    ' Each other Company mapping row, meaning any "Table Fields" value other than
                    ' the lookup field, copies its "Excel Fields" spreadsheet column onto the new
                    ' company as text. These values are applied only when a company is created,
                    ' never to an existing one.
                    For Each dr As DataRow In dsMappings.Tables(0).Rows
                        If dr("Table Name").ToString = "Company" And dr("Table Fields").ToString <> strCompanyField Then
                            Try
                                ctFieldDesc = Nothing
                                ctFieldDesc = Gallanex.Common.Classes.Companies.GetCompanyFieldDescriptorByANY(dr("Table Fields").ToString, gHostApplication.ActFramework)
                                ' A company field that cannot be resolved or set is only logged
                                ' and is not added to errorCount, so company field problems never
                                ' change the return value.
                                If Not (ctFieldDesc Is Nothing) Then
                                    ctFieldDesc.SetValue(compan, DataRowFields.Item(dr("Excel Fields")).ToString)
                                    If LogFile Then Log("AddCompany field: " & ctFieldDesc.ToString & " value: " & DataRowFields.Item(dr("Excel Fields")).ToString)
                                Else
                                    Gallanex.Common.Utilities.LogError.Write(New Exception("Field  descriptor is empty: " & dr("Table Fields").ToString), "Import Company Data")
                                End If

                            Catch ex As Exception
                                If LogFile Then Log("--------------ERROR----------------------------------------------------")
                                If LogFile Then Log(ex.Message)
                                If LogFile Then Log(ex.StackTrace)
                                If LogFile Then Log("-----------------------------------------------------------------------")

                            End Try

                        End If
                    Next
                    If LogFile Then Log("============================Company For End")
                    ' Saving here, before linking and before the next row's lookup, lets later
                    ' rows with the same company value find this company instead of creating
                    ' another one. A failure here is not caught locally and ends the import in the
                    ' outer handler.
                    compan.Update()
                    If LogFile Then Log("Company Added")
                    imp.SetCompanies(gHostApplication.ActFramework.Companies.GetCompanyAsCompanyList(compan))
                Else
                    imp.SetCompanies(gHostApplication.ActFramework.Companies.GetCompanyAsCompanyList(compList(0)))
                    If LogFile Then Log("Company Found")
                End If
                If LogFile Then Log("============================ImportRow For")
                ' Every non-Company mapping row with a target field in column 2 fills one field on
                ' the new record, using column 0 as the spreadsheet column caption. Columns are
                ' read by position here, unlike the named columns used for the Company rows.
                For Each dr As DataRow In dsMappings.Tables(0).Rows
                    If dr(1).ToString <> "Company" And dr(2).ToString <> "" Then 'skip company and unmapped fields
                        Dim strFieldName As String = Nothing
                        strFieldName = dr(2).ToString
                        Dim strImportField As String = Nothing
                        strImportField = dr(0).ToString
                        If LogFile Then Log("strFieldName: " & strFieldName & "  strImportField: " & strImportField)

                        If LogFile Then Log("============================ImportColumn For")
                        ' Scans the imported columns for the first whose Caption equals the mapped
                        ' spreadsheet name, and the Exit For stops at that match. A caption with
                        ' no matching column leaves the field unset without counting an error.
                        For idx As Integer = 0 To dsImportedData.Tables(0).Columns.Count - 1
                            If dsImportedData.Tables(0).Columns(idx).Caption.ToString = strImportField Then
                                ' The field's existence is checked with
                                ' GetFieldDescriptorByANYString, but each branch writes through
                                ' GetFieldDescriptorByAlias with the same name. If the alias
                                ' lookup returns Nothing, the SetValue call throws and is counted
                                ' as a field error.
                                Dim cField As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByANYString(strFieldName, csmSender)
                                If Not cField Is Nothing Then
                                    If LogFile Then Log("cField: " & cField.ToString)
                                    ' The conversion depends on the target field's Act data type.
                                    ' In every branch, DBNull cells are skipped silently, and a
                                    ' value that fails to convert or to be set is counted and
                                    ' reported with its field name and raw text.
                                    Select Case cField.ACTFieldType
                                        Case Act.Framework.Database.FieldDataType.Text, Act.Framework.Database.FieldDataType.Currency, Act.Framework.Database.FieldDataType.Decimal,
                                            Act.Framework.Database.FieldDataType.Column, Act.Framework.Database.FieldDataType.List, Act.Framework.Database.FieldDataType.Image,
                                            Act.Framework.Database.FieldDataType.Rate

                                            Try
                                                If Not IsDBNull(DataRowFields.Item(idx)) Then
                                                    Dim text As String = Nothing
                                                    text = DataRowFields.Item(idx).ToString
                                                    ' Blank and whitespace-only text is skipped. The
                                                    ' value written is the untrimmed original, so
                                                    ' leading or trailing spaces around non-blank text
                                                    ' are kept.
                                                    If text.Trim <> Nothing And text.Trim <> "" Then
                                                        Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByAlias(strFieldName, csmSender).SetValue(imp, text)
                                                        If LogFile Then Log("text: " & text)
                                                    End If
                                                End If
                                            Catch ex As Exception
                                                errorCount = errorCount + 1
                                                TrackError(errorCount.ToString & ". field not added: " & strFieldName & " value: " & DataRowFields.Item(idx).ToString, False)
                                            End Try
                                        Case Act.Framework.Database.FieldDataType.Number
                                            Try
                                                If Not IsDBNull(DataRowFields.Item(idx)) Then
                                                    Dim number As Integer = Nothing
                                                    ' Convert.ToInt32 rounds numeric cells to the
                                                    ' nearest integer, so 12.6 becomes 13. Text cells
                                                    ' are parsed, so a string such as "12.6" or "abc"
                                                    ' throws and is counted.
                                                    number = Convert.ToInt32(DataRowFields.Item(idx))
                                                    ' Comparing an Integer with Nothing compares it with
                                                    ' 0, so a cell converting to zero leaves the field
                                                    ' unset instead of writing 0.
                                                    If number <> Nothing Then
                                                        Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByAlias(strFieldName, csmSender).SetValue(imp, number)
                                                        If LogFile Then Log("Number: " & number.ToString)
                                                    End If
                                                End If
                                            Catch ex As Exception
                                                errorCount = errorCount + 1
                                                TrackError(errorCount.ToString & ". field not added: " & strFieldName & " value: " & DataRowFields.Item(idx).ToString, False)
                                            End Try
                                        Case Act.Framework.Database.FieldDataType.Hours, Act.Framework.Database.FieldDataType.Minutes
                                            Try
                                                If Not IsDBNull(DataRowFields.Item(idx)) Then
                                                    ' Follows the same pattern with Decimal: a cell that
                                                    ' converts to 0 is skipped, because Nothing means 0
                                                    ' for a Decimal.
                                                    Dim curr As Decimal = Nothing
                                                    curr = Convert.ToDecimal(DataRowFields.Item(idx))
                                                    If curr <> Nothing Then
                                                        Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByAlias(strFieldName, csmSender).SetValue(imp, curr)
                                                        If LogFile Then Log("Curr/Dec: " & curr.ToString)
                                                    End If
                                                End If
                                            Catch ex As Exception
                                                errorCount = errorCount + 1
                                                TrackError(errorCount.ToString & ". field not added: " & strFieldName & " value: " & DataRowFields.Item(idx).ToString, False)
                                            End Try
                                        Case Act.Framework.Database.FieldDataType.AnnualEvent, Act.Framework.Database.FieldDataType.Date
                                            Try
                                                If Not IsDBNull(DataRowFields.Item(idx)) Then
                                                    Dim annualEvent As Date = Nothing
                                                    annualEvent = CDate(DataRowFields.Item(idx))
                                                    ' Nothing for a Date is the default Date value, so
                                                    ' only a cell converting to exactly that value is
                                                    ' skipped. IsDate is true for any Date, so the
                                                    ' second test passes whenever the first does. Text
                                                    ' that CDate cannot parse throws and is counted.
                                                    If annualEvent <> Nothing And IsDate(annualEvent) Then
                                                        Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByAlias(strFieldName, csmSender).SetValue(imp, annualEvent)
                                                        If LogFile Then Log("annualEvent/Date: " & annualEvent.ToString)
                                                    End If
                                                End If
                                            Catch ex As Exception
                                                errorCount = errorCount + 1
                                                TrackError(errorCount.ToString & ". field not added: " & strFieldName & " value: " & DataRowFields.Item(idx).ToString, False)
                                            End Try
                                        ' The full date and time are written unchanged, with the
                                        ' same default-Date skip as the Date branch.
                                        Case Act.Framework.Database.FieldDataType.Datetime
                                            Try
                                                If Not IsDBNull(DataRowFields.Item(idx)) Then
                                                    Dim datetime As Date = Nothing
                                                    datetime = CDate(DataRowFields.Item(idx))
                                                    If datetime <> Nothing And IsDate(datetime) Then
                                                        Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByAlias(strFieldName, csmSender).SetValue(imp, datetime)
                                                        If LogFile Then Log("datetime: " & datetime.ToString)
                                                    End If
                                                End If
                                            Catch ex As Exception
                                                errorCount = errorCount + 1
                                                TrackError(errorCount.ToString & ". field not added: " & strFieldName & " value: " & DataRowFields.Item(idx).ToString, False)
                                            End Try
                                        Case Act.Framework.Database.FieldDataType.Time
                                            Try
                                                If Not IsDBNull(DataRowFields.Item(idx)) Then
                                                    Dim time As Date = Nothing
                                                    time = CDate(DataRowFields.Item(idx))
                                                    If time <> Nothing And IsDate(time) Then
                                                        ' Only the time of day is written, as a TimeSpan, so
                                                        ' the date part is dropped; for example, a cell
                                                        ' holding some date at 14:30 writes 14:30:00.
                                                        Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByAlias(strFieldName, csmSender).SetValue(imp, time.TimeOfDay)
                                                        If LogFile Then Log("time: " & time.ToString)
                                                    End If
                                                End If
                                            Catch ex As Exception
                                                errorCount = errorCount + 1
                                                TrackError(errorCount.ToString & ". field not added: " & strFieldName & " value: " & DataRowFields.Item(idx).ToString, False)
                                            End Try

                                        Case Act.Framework.Database.FieldDataType.YesNo
                                            Try
                                                If Not IsDBNull(DataRowFields.Item(idx)) Then
                                                    Dim YorN As String = Nothing
                                                    YorN = Trim(DataRowFields.Item(idx).ToString)
                                                    Dim blValue As Boolean = False
                                                    ' After trimming, matching ignores case. T, TRUE, Y,
                                                    ' YES or 1 write True, and F, FALSE, N, NO or 0
                                                    ' write False. Any other text, such as "maybe",
                                                    ' leaves the field unset without adding to
                                                    ' errorCount.
                                                    If YorN.ToUpper = "T" Or YorN.ToUpper = "TRUE" Or YorN.ToUpper = "Y" Or YorN.ToUpper = "YES" Or YorN = "1" Then
                                                        blValue = True
                                                        Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByAlias(strFieldName, csmSender).SetValue(imp, blValue)
                                                        If LogFile Then Log("YesNo: " & blValue.ToString())
                                                    ElseIf YorN.ToUpper = "F" Or YorN.ToUpper = "FALSE" Or YorN.ToUpper = "N" Or YorN.ToUpper = "NO" Or YorN = "0" Then
                                                        blValue = False
                                                        Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByAlias(strFieldName, csmSender).SetValue(imp, blValue)
                                                        If LogFile Then Log("YesNo: " & blValue.ToString())
                                                    End If
                                                End If
                                            Catch ex As Exception
                                                errorCount = errorCount + 1
                                                TrackError(errorCount.ToString & ". field not added: " & strFieldName & " value: " & DataRowFields.Item(idx).ToString, False)
                                            End Try
                                        ' Encrypt fields, and any data type not listed in this
                                        ' Select Case, receive no value from the import.
                                        Case Act.Framework.Database.FieldDataType.Encrypt
                                    End Select
                                End If
                                Exit For
                            End If
                        Next
                        If LogFile Then Log("============================ImportColumn For End")
                    End If
                Next
                If LogFile Then Log("============================ImportRow For End")
                ' The record is saved once per row, after all mapped fields have been tried. A row
                ' whose field values all failed or were skipped is still saved, carrying only its
                ' company link.
                Try
                    ' A failed save is logged and added to the error count.
                    imp.Update()
                    If LogFile Then Log("Imported Line Added")
                Catch ex As Exception
                    If LogFile Then Log("--------------ERROR----------------------------------------------------")
                    If LogFile Then Log(ex.Message)
                    If LogFile Then Log(ex.StackTrace)
                    If LogFile Then Log("-----------------------------------------------------------------------")
                    Gallanex.Common.Utilities.LogError.Write(ex, "Import Company Data Line")
                    errorCount = errorCount + 1
                    ' The TrackError text identifies the row by the progress bar's Value, which
                    ' advances by the bar's Step on each PerformStep.
                    TrackError(errorCount.ToString & ". row not added: " & ProgressBar1.Value.ToString, False)

                End Try
            Next
            If LogFile Then Log("============================DataRow For End")
            ' The bar and label are hidden only on this normal end, which is also reached after a
            ' confirmed cancel. The early return for a missing company mapping and the failure
            ' path below leave them showing.
            ProgressBar1.Visible = False
            lblProgress.Visible = False
            ' The count covers only field conversion failures and failed record saves. Company
            ' field problems and values skipped by the blank, zero, default-date or unrecognised
            ' yes/no checks never add to it.
            Return errorCount
        Catch ex As Exception
            ' A failure outside the per-field and per-save handlers ends the whole import here and
            ' skips the remaining rows. Examples are resolving the company field, running the
            ' company lookup, or saving a new company. The method then returns 1, the same value a
            ' run with exactly one counted error returns.
            If LogFile Then Log("--------------ERROR----------------------------------------------------")
            If LogFile Then Log(ex.Message)
            If LogFile Then Log(ex.StackTrace)
            If LogFile Then Log("-----------------------------------------------------------------------")
            Gallanex.Common.Utilities.LogError.Write(ex, "Import Company Data")
            Return 1
        End Try


    End Function

#End Region

End Class
