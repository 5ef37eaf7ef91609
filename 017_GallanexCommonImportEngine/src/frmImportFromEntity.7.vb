' Imports rows of a DataSet into custom sub-entity records linked to one company, as the DoWork
' handler of the bgwCompany background worker. Each imported row is matched to an existing record,
' either by a GUID ID column or by the key fields flagged in the mapping table. A new record is
' added through a BindingSource when no match is found. The mapping table then decides which
' import column is written to which field, and each value is converted by the field's data type
' before SetValue. Field failures are counted and reported through TrackError while the row
' carries on, a failure outside those blocks stops the whole import, and the running count is
' shared through gIntErrors.
Imports System.ComponentModel
Imports Act.Framework
Imports Gallanex.Common.Utilities
Imports Janus.Windows.GridEX
Imports Gallanex.Common.Data
Imports Act.Framework.Interfaces
Imports Act.Framework.MutableEntities
Imports Act.Framework.Contacts
Imports Act.Framework.Transactions
Imports Act.Framework.CustomEntities
Imports Act.Framework.Postcodes
Imports Act.Framework.Data
Imports Act.Framework.Configuration
Imports Act.Framework.Database
Imports Act.Framework.Users
Imports Act.Framework.Addresses
Imports Act.Framework.Notes
Imports Act.Framework.Companies
Imports Act.Framework.Individuals
Imports Act.Framework.LeadsOpportunities
Imports Act.Framework.Collectives
Imports Act.Framework.Security
Imports Gallanex.Common.Classes
Imports Act.Shared
Imports Act.Shared.Collections
Imports Gallanex.Common.Data.Gallanex.Mailings

Partial Public Class frmImportFromEntity
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on the worker thread, so its inputs come only from the BackgroundArgs passed in
    ''' e.Argument, and it reports progress as a 1-based row count. Errors are caught at three
    ''' levels: per field, per row save, and, for anything else, once for the whole run in the outer
    ''' Catch.
    ''' </summary>
    Private Sub bgwCompany_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwCompany.DoWork

        ' Counts failures in this run and prefixes each error message, so messages are numbered 1,
        ' 2, 3 as errors occur. The unknown record manager and non-date reports do not increment
        ' it.
        Dim _intErrors As Integer = 0
        Try
            Dim ds As New DataSet
            Dim Mapping As New DataSet
            Dim args As New BackgroundArgs
            ' e.Argument is Object, and the implicit conversion assumes a BackgroundArgs was
            ' passed. Anything else throws into the outer Catch before any row is read.
            args = e.Argument
            ds = args.ImportedData
            Mapping = args.Mappings
            ' SubEntityFields lists the key field names in the order their values are gathered
            ' into iCriteria below. selectedFile decides whether matched existing records are
            ' updated (see the isNew test).
            Dim SubEntityFields = args.SubEntityFields
            Dim selectedFile = args.SelectedChildIndex


            ' Log output is written only when LogFile is set. These banner lines mark where the
            ' company import starts in the log.
            If LogFile Then Log("++++++++++++++++++++++++++++")
            If LogFile Then Log("company")
            If LogFile Then Log("++++++++++++++++++++++++++++")
            Dim myField As CustomEntityFieldDescriptor
            Dim myCompany As Company
            Dim bs As New BindingSource
            ' The BindingSource wraps the entity list so that AddNew can create new sub-entity
            ' records of the list's item type. Here bs is used only for AddNew.
            Dim myEntites = Classes.CustomSubEntity.GetEntityList(gEntityManager, Nothing, Nothing)
            bs.DataSource = myEntites

            ' Me.r marks the start of the run, and Me.v and Me.z below bracket each row.
            Me.r = Now

            Dim interrow As Integer
            interrow = 0
            If LogFile Then Log("============================DataRow For")
            For Each dr As DataRow In ds.Tables(0).Rows
                interrow += 1
                ' Progress is reported before the cancel check, so a cancelled run still reports
                ' the row it stops on. The value passed is a row count, not a percentage.
                bgwCompany.ReportProgress(interrow)

                If bgwCompany.CancellationPending Then
                    ' Setting e.Cancel marks the run as cancelled for the RunWorkerCompleted
                    ' handler, and Exit For skips the remaining rows. Records already saved for
                    ' earlier rows stay saved.
                    e.Cancel = True
                    Exit For
                End If

                Me.v = Now
                ' Every record added in this run is linked to gCompany, which is read again for
                ' each row.
                myCompany = gCompany
                Dim matchCriteria As New ArrayList
                Dim iCriteria As New ArrayList


                'create the seach parameters
                For Each row As DataRow In Mapping.Tables(0).Rows
                    ' Mapping column 2 holds a key flag. Only rows whose flag text equals "True",
                    ' in any case, add a criterion, and a DBNull source value becomes an empty
                    ' string so positions in iCriteria stay aligned with the key fields. Column 0
                    ' names the import column and column 1 the target field.
                    If Not row(2) Is System.DBNull.Value Then
                        If row(2).ToString.ToUpper = "True".ToUpper Then
                            If Not dr.Item(row(0)) Is System.DBNull.Value Then
                                iCriteria.Add(dr(row(0).ToString).ToString)
                            Else
                                iCriteria.Add(String.Empty)
                            End If

                        End If
                    End If
                Next

                Dim mySubEntity As CustomSubEntityGallanex = Nothing
                ' When the key set includes the table's ID field, the record is fetched by GUID.
                ' Otherwise GetEntitybyCriteria matches on all key values.
                If SubEntityFields.Contains(gStrTableName & "ID") Then
                    ' iCriteria holds key values in Mapping row order, and this indexes it by
                    ' the ID field's position in SubEntityFields, so both lists must list the
                    ' key fields in the same order. A blank or malformed ID leaves mySubEntity
                    ' as Nothing, so a new record is created for this row.
                    Try
                        Dim id As New Guid(iCriteria(SubEntityFields.IndexOf(gStrTableName & "ID")).ToString)
                        mySubEntity = Classes.CustomSubEntity.GetCustomSubEntityByGuid(id, gEntityManager)
                    Catch ex As FormatException
                        mySubEntity = Nothing
                    End Try
                Else
                    ' A Nothing result here leads to a new record being created below.
                    mySubEntity = GetEntitybyCriteria(SubEntityFields, iCriteria, gEntityManager)

                End If

                Dim isNew As Boolean
                isNew = False
                If mySubEntity Is Nothing Then
                    ' AddNew returns Object, which is converted to CustomSubEntityGallanex. The
                    ' new record is linked to the current company before any field is set.
                    mySubEntity = bs.AddNew
                    isNew = True
                    If LogFile Then Log("Entity Added")
                    mySubEntity.SetCompanies(gHostFramework.Companies.GetCompanyAsCompanyList(myCompany))
                End If


                ' Existing records are changed only when selectedFile is non-zero. With
                ' selectedFile = 0, a matched row is skipped entirely, including the Update call,
                ' while unmatched rows are still created and filled.
                If selectedFile <> 0 Or isNew Then
                    If LogFile Then Log("============================ImportRow For")


                    'Loop through the default mapping table: Mapping dataset
                    For Each row As DataRow In Mapping.Tables(0).Rows

                        ' Mapping rows without a target field are skipped here, though they may
                        ' still have served as key fields above.
                        If row(1).ToString <> "" Then
                            Dim strFieldName As String = Nothing
                            strFieldName = row(1).ToString

                            Dim strImportField As String = Nothing

                            strImportField = row(0).ToString


                            If LogFile Then Log("strFieldName: " & strFieldName & "  strImportField: " & strImportField)

                            If LogFile Then Log("============================ImportColumn For")

                            ' Looks for the import column whose caption equals the mapping's
                            ' source name. If no caption matches, the field is left untouched and
                            ' no error is reported.
                            For Index = 0 To ds.Tables(0).Columns.Count - 1
                                If ds.Tables(0).Columns(Index).Caption.ToString = strImportField Then
                                    ' myField is used only for its type and for the null test. The
                                    ' value itself is written through the descriptor fetched by
                                    ' alias in each case.
                                    myField = Classes.CustomSubEntity.GetFieldDescriptorByANYString(strFieldName, gEntityManager)


                                    ' Record Manager is matched by exact name and handled before
                                    ' the descriptor test, so it works whether or not a descriptor
                                    ' exists. The cell text must be a user name the host framework
                                    ' knows.
                                    If strFieldName = "Record Manager" Then
                                        Dim myUserName As String = Nothing
                                        myUserName = dr.Item(Index).ToString
                                        If Not gHostFramework.Users.GetUser(myUserName) Is Nothing Then
                                            mySubEntity.SetRecordManager(gHostFramework.Users.GetUser(myUserName))
                                        Else
                                            ' An unknown user is reported but not counted in
                                            ' _intErrors, and the record keeps its current
                                            ' manager.
                                            TrackError("Record manager not changed to: value: " & myUserName, False)
                                        End If

                                    Else
                                        ' Fields with no descriptor are skipped without any
                                        ' report.
                                        If myField Is Nothing = False Then
                                            ' Each case converts the cell to the type the field
                                            ' expects. Field types not listed are not written, and
                                            ' neither is Picture.
                                            Select Case myField.ACTFieldType
                                                Case FieldDataType.Character, FieldDataType.Memo, FieldDataType.InitialCaps, FieldDataType.Lowercase, _
                                                    FieldDataType.Uppercase, FieldDataType.Email, FieldDataType.URL
                                                    Try

                                                        ' A DBNull cell clears the field to an empty string,
                                                        ' while a blank or whitespace-only value leaves the
                                                        ' existing value in place.
                                                        If IsDBNull(dr.Item(Index)) = False Then
                                                            Dim x As String = Nothing
                                                            x = dr.Item(Index).ToString

                                                            If x.Trim <> vbNullString And x.Trim <> "" Then
                                                                Classes.CustomSubEntity.GetFieldDescriptorByAlias(strFieldName, gEntityManager).SetValue(mySubEntity, x)
                                                                If LogFile Then Log("Char: " & x)
                                                            End If


                                                        Else
                                                            Classes.CustomSubEntity.GetFieldDescriptorByAlias(strFieldName, gEntityManager).SetValue(mySubEntity, "")
                                                        End If
                                                    Catch ex As Exception
                                                        _intErrors += 1
                                                        ' The error line numbers the failure and names the
                                                        ' field, the raw value and the company. The row then
                                                        ' goes on to its next field.
                                                        TrackError(_intErrors.ToString & ". Error: field not added: " & strFieldName & " value: " & dr.Item(Index).ToString & " reason: " & ex.Message & "Company: " & myCompany.ID.ToString, False)


                                                    End Try
                                                    'Integer field

                                                Case FieldDataType.Number
                                                    Try
                                                        If IsDBNull(dr.Item(Index)) = False Then
                                                            Dim tint As Integer = 0
                                                            ' Number cells pass through StripNonNumeric, and the
                                                            ' result is converted to Integer on assignment. A
                                                            ' result that does not fit throws into the Catch and
                                                            ' is counted.
                                                            If TypeOf dr.Item(Index) Is Double Then

                                                                tint = Strings.StripNonNumeric(dr.Item(Index))
                                                                ' In the Double branch both arms write the value, so
                                                                ' zero is stored too.
                                                                If tint = 0 Then
                                                                    Classes.CustomSubEntity.GetFieldDescriptorByAlias(strFieldName, gEntityManager).SetValue(mySubEntity, tint)
                                                                    If LogFile Then Log("Number: " & tint.ToString)

                                                                ElseIf tint <> Nothing Then
                                                                    Classes.CustomSubEntity.GetFieldDescriptorByAlias(strFieldName, gEntityManager).SetValue(mySubEntity, tint)
                                                                    If LogFile Then Log("Number: " & tint.ToString)
                                                                End If
                                                            ElseIf TypeOf dr.Item(Index) Is String Then


                                                                ' Trim is a late-bound call on the Object cell,
                                                                ' which works here because the cell is a String.
                                                                ' Nothing for an Integer is 0, so a cell that
                                                                ' converts to 0 leaves the field unchanged, while
                                                                ' one that converts to 42 stores 42.
                                                                If Not dr.Item(Index).Trim = "" Then
                                                                    tint = Strings.StripNonNumeric(dr.Item(Index))
                                                                    If tint <> Nothing Then
                                                                        Classes.CustomSubEntity.GetFieldDescriptorByAlias(strFieldName, gEntityManager).SetValue(mySubEntity, tint)
                                                                        If LogFile Then Log("Number: " & tint.ToString)
                                                                    End If
                                                                End If

                                                            Else
                                                                ' For cells that are neither Double nor String, a
                                                                ' value of 0 is skipped before conversion.
                                                                If dr.Item(Index) <> 0 Then

                                                                    tint = Strings.StripNonNumeric(dr.Item(Index))
                                                                    If tint <> Nothing Then
                                                                        Classes.CustomSubEntity.GetFieldDescriptorByAlias(strFieldName, gEntityManager).SetValue(mySubEntity, tint)
                                                                        If LogFile Then Log("Number: " & tint.ToString)
                                                                    End If

                                                                End If

                                                            End If

                                                        End If


                                                    Catch ex As Exception
                                                        _intErrors += 1
                                                        TrackError(_intErrors.ToString & ". Error: field not added: " & strFieldName & " value: " & dr.Item(Index).ToString & " reason: " & ex.Message & "Company: " & myCompany.ID.ToString, False)
                                                    End Try
                                                    'Decimal
                                                Case FieldDataType.Currency, FieldDataType.Decimal


                                                    Try
                                                        If IsDBNull(dr.Item(Index)) = False Then
                                                            ' Follows the same flow as the Number case, but into
                                                            ' a Decimal. Nothing for a Decimal is 0, and that
                                                            ' drives the zero tests below.
                                                            Dim tint As Decimal = Nothing
                                                            If TypeOf dr.Item(Index) Is Double Then

                                                                tint = Strings.StripNonNumeric(dr.Item(Index))
                                                                ' tint = Nothing means tint = 0, so this arm and the
                                                                ' next one together store any converted Double, zero
                                                                ' included.
                                                                If tint = Nothing Then

                                                                    Classes.CustomSubEntity.GetFieldDescriptorByAlias(strFieldName, gEntityManager).SetValue(mySubEntity, tint)


                                                                    If LogFile Then Log("Number: " & tint.ToString)


                                                                ElseIf tint <> Nothing Then
                                                                    Classes.CustomSubEntity.GetFieldDescriptorByAlias(strFieldName, gEntityManager).SetValue(mySubEntity, tint)

                                                                    If LogFile Then Log("Number: " & tint.ToString)

                                                                End If
                                                            ElseIf TypeOf dr.Item(Index) Is String Then
                                                                If Not dr.Item(Index).Trim = "" Then
                                                                    tint = Strings.StripNonNumeric(dr.Item(Index))
                                                                    ' A string that converts to 0 is not written.
                                                                    If tint <> Nothing Then

                                                                        Classes.CustomSubEntity.GetFieldDescriptorByAlias(strFieldName, gEntityManager).SetValue(mySubEntity, tint)

                                                                        If LogFile Then Log("Number: " & tint.ToString)

                                                                    End If
                                                                End If
                                                            Else
                                                                ' Cells that are neither Double nor String and equal
                                                                ' 0 are skipped.
                                                                If dr.Item(Index) <> 0 Then
                                                                    tint = Strings.StripNonNumeric(dr.Item(Index))
                                                                    If tint <> Nothing Then
                                                                        Classes.CustomSubEntity.GetFieldDescriptorByAlias(strFieldName, gEntityManager).SetValue(mySubEntity, tint)

                                                                        If LogFile Then Log("Number: " & tint.ToString)


                                                                    End If
                                                                End If
                                                            End If
                                                        End If

                                                    Catch ex As Exception
                                                        _intErrors += 1
                                                        TrackError(_intErrors.ToString & ". Error: field not added: " & strFieldName & " value: " & dr.Item(Index).ToString & " reason: " & ex.Message & "Company: " & myCompany.ID.ToString, False)
                                                    End Try
                                                    'Datetime

                                                Case FieldDataType.Date, FieldDataType.AnnualEvent
                                                    Try
                                                        If IsDBNull(dr.Item(Index)) = False Then
                                                            ' IsDate accepts Date values and strings that parse
                                                            ' as dates under the current culture. Anything else
                                                            ' is reported in the Else branch.
                                                            If IsDate(dr.Item(Index)) Then
                                                                Dim dateTime As Date = Nothing
                                                                dateTime = dr.Item(Index)
                                                                ' Nothing for a Date is midnight on 1/1/0001, so
                                                                ' that exact value is never written.
                                                                If dateTime <> Nothing And IsDate(dateTime) Then
                                                                    Classes.CustomSubEntity.GetFieldDescriptorByAlias(strFieldName, gEntityManager).SetValue(mySubEntity, dateTime)
                                                                    If LogFile Then Log("AnnualEvent/Date: " & dateTime.ToString)
                                                                End If
                                                            Else
                                                                ' This report uses the current count without
                                                                ' incrementing _intErrors, so its number repeats the
                                                                ' previous error's.
                                                                TrackError(_intErrors.ToString & ". Error: field not added: " & strFieldName & " value: " & dr.Item(Index).ToString & " reason: Input string is not a date Company: " & myCompany.ID.ToString, False)
                                                            End If

                                                        End If
                                                    Catch ex As Exception
                                                        _intErrors += 1
                                                        TrackError(_intErrors.ToString & ". Error: field not added: " & strFieldName & " value: " & dr.Item(Index).ToString & " reason: " & ex.Message & "Company: " & myCompany.ID.ToString, False)

                                                    End Try


                                                    'String and DateTime
                                                Case FieldDataType.DateTime

                                                    Try
                                                        If IsDBNull(dr.Item(Index)) = False Then
                                                            ' Uses the same checks as the Date case, but stores
                                                            ' the full date and time.
                                                            If IsDate(dr.Item(Index)) Then
                                                                Dim d As Date = Nothing
                                                                d = dr.Item(Index)
                                                                If d <> Nothing And IsDate(d) Then
                                                                    Classes.CustomSubEntity.GetFieldDescriptorByAlias(strFieldName, gEntityManager).SetValue(mySubEntity, d)
                                                                    If LogFile Then Log("DateTime: " & d.ToString)


                                                                End If

                                                            Else
                                                                ' Reported without counting, as in the Date case.
                                                                TrackError(_intErrors.ToString & ". Error: field not added: " & strFieldName & " value: " & dr.Item(Index).ToString & " reason: Input string is not a date Company: " & myCompany.ID.ToString, False)
                                                            End If
                                                        End If

                                                    Catch ex As Exception
                                                        _intErrors += 1
                                                        TrackError(_intErrors.ToString & ". Error: field not added: " & strFieldName & " value: " & dr.Item(Index).ToString & " reason: " & ex.Message & "Company: " & myCompany.ID.ToString, False)

                                                    End Try
                                                    'Time
                                                Case FieldDataType.Time
                                                    Try
                                                        If IsDBNull(dr.Item(Index)) = False Then
                                                            Dim d As Date = Nothing
                                                            ' There is no IsDate test here, so a cell that
                                                            ' cannot convert to Date throws and is counted in
                                                            ' the Catch.
                                                            d = dr.Item(Index)
                                                            If d <> Nothing And IsDate(d) Then
                                                                ' Only the time-of-day part is stored, as a
                                                                ' TimeSpan. For a cell holding 2:30 PM on any day,
                                                                ' 14:30:00 is written.
                                                                Classes.CustomSubEntity.GetFieldDescriptorByAlias(strFieldName, gEntityManager).SetValue(mySubEntity, d.TimeOfDay)
                                                                If LogFile Then Log("Time: " & d.ToString)

                                                            End If
                                                        End If
                                                    Catch ex As Exception
                                                        _intErrors += 1
                                                        TrackError(_intErrors.ToString & ". Error: field not added: " & strFieldName & " value: " & dr.Item(Index).ToString & " reason: " & ex.Message & "Company: " & myCompany.ID.ToString, False)
                                                    End Try


                                                    'True Fales
                                                Case FieldDataType.YesNo
                                                    Try
                                                        If IsDBNull(dr.Item(Index)) = False Then

                                                            Dim strTrim As String = Nothing
                                                            ' Matching is case-insensitive after trimming. " yes
                                                            ' " becomes True and "n" becomes False, while any
                                                            ' other text, such as "maybe", leaves the field
                                                            ' unchanged without an error.
                                                            strTrim = Trim(dr.Item(Index).ToString)
                                                            Dim YesNo As Boolean = False
                                                            If strTrim.ToUpper = "T" Or strTrim.ToUpper = "TRUE" Or strTrim.ToUpper = "Y" Or strTrim.ToUpper = "YES" Or strTrim = "1" Then
                                                                YesNo = True
                                                                Classes.CustomSubEntity.GetFieldDescriptorByAlias(strFieldName, gEntityManager).SetValue(mySubEntity, YesNo)
                                                                If LogFile Then Log("YesNo: " & YesNo.ToString)
                                                            ElseIf strTrim.ToUpper = "F" Or strTrim.ToUpper = "FALSE" Or strTrim.ToUpper = "N" Or strTrim.ToUpper = "NO" Or strTrim = "0" Then
                                                                YesNo = False
                                                                Classes.CustomSubEntity.GetFieldDescriptorByAlias(strFieldName, gEntityManager).SetValue(mySubEntity, YesNo)
                                                                If LogFile Then Log("YesNo: " & YesNo.ToString)

                                                            End If
                                                        End If




                                                    Catch ex As Exception
                                                        _intErrors += 1
                                                        TrackError(_intErrors.ToString & ". Error: field not added: " & strFieldName & " value: " & dr.Item(Index).ToString & " reason: " & ex.Message & "Company: " & myCompany.ID.ToString, False)
                                                    End Try
                                                ' Picture fields fall into their own case, but
                                                ' nothing is written.
                                                Case FieldDataType.Picture

                                            End Select
                                        End If
                                    End If
                                    ' Stops at the first column whose caption matches, so a later
                                    ' column with the same caption is never read.
                                    Exit For
                                End If

                            Next
                            If LogFile Then Log("============================ImportColumn For End")
                        End If
                    Next
                    If LogFile Then Log("============================ImportRow For End")

                    Try
                        ' A failed save is logged and counted in _intErrors. The loop
                        ' moves on, so that row's values are lost.
                        mySubEntity.Update()
                    Catch ex As Exception
                        ' The exception is also passed to LogError.Write before it is counted and
                        ' reported with the row number.
                        LogError.Write(ex, "Import company Data Line")
                        _intErrors += 1
                        TrackError(_intErrors.ToString & ". Error: row not saved: row " & interrow.ToString & " reason: " & ex.Message & "Company: " & myCompany.ID.ToString, False)
                    End Try


                End If


                ' Me.z closes the row timing started at Me.v, and diff holds the elapsed time for
                ' this row.
                Me.z = Now
                Dim diff As TimeSpan = Me.z.Subtract(Me.v)

                ' The shared count is updated after each row, so it already includes earlier rows
                ' if a later row aborts the loop.
                gIntErrors = _intErrors
            Next
            If LogFile Then Log("============================company For End")
        Catch ex As Exception
            ' Reached for failures outside the field and save Try blocks, such as the record
            ' lookup, AddNew or SetCompanies. The loop ends here, and rows already saved stay
            ' saved.
            _intErrors += 1
            gIntErrors = _intErrors
            TrackError(_intErrors.ToString & ". Error: import stopped, remaining rows not imported. reason: " & ex.Message, False)
            ' The full message and stack trace go to the log only when LogFile is set.
            If LogFile Then Log("--------------ERROR----------------------------------------------------")
            If LogFile Then Log(ex.Message)
            If LogFile Then Log(ex.StackTrace)
            If LogFile Then Log("-----------------------------------------------------------------------")
        End Try



    End Sub


End Class
