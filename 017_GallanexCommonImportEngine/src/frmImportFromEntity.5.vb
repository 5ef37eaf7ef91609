' Imports rows from a DataSet into custom sub-entity records on a BackgroundWorker thread,
' matching each row to an existing record or creating a new one. For every imported row, mapping
' rows flagged True in column 2 supply lookup values, which are paired by position with
' SubEntityFields to find a record by GUID or by criteria. New records are created through a
' BindingSource, linked to the form's current contact and stamped with an import date. Each
' mapping row then names a source column (column 0) and a target field (column 1), and the cell is
' converted according to the field's ACTFieldType before the record is saved. Failures per field
' or per save are numbered through TrackError, and the total ends up in gIntErrors.
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Data
Imports System.IO
Imports System.Data.SqlClient
Imports Act.Shared
Imports Act.Framework

Partial Public Class frmImportFromEntity
    Inherits System.Windows.Forms.Form

#Region "Background Workers"

    ''' <summary>
    ''' Runs on the worker thread, so it works only from the BackgroundArgs in e.Argument and the
    ''' form-level fields gEntityManager, gHostFramework, gContact, gStrTableName, LogFile and
    ''' gIntErrors. debugImportedCount is both the running error number put in front of each message
    ''' and the final error total.
    ''' </summary>
    Private Sub bgwContact_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwContact.DoWork
        'do contacts
        Dim debugImportedCount As Integer = 0
        Try
            Dim contactTable, mappingTable As System.Data.DataSet
            contactTable = New System.Data.DataSet
            mappingTable = New System.Data.DataSet
            ' e.Argument is assigned without a cast, so it must hold a BackgroundArgs or the
            ' assignment throws and the outer handler ends the import.
            Dim args As New BackgroundArgs
            args = e.Argument
            contactTable = args.ImportedData
            mappingTable = args.Mappings
            ' Both the GUID lookup and GetEntitybyCriteria read this list together with tempAL, so
            ' its order must match the order of the flagged mapping rows.
            Dim subEntityFields As ArrayList = args.SubEntityFields
            ' Zero means records that already exist are matched but not changed; see the check
            ' before the field loop.
            Dim selectedChildIndex As Integer = args.SelectedChildIndex

            ' Every log call is guarded by LogFile, so logging costs nothing when it is off.
            If LogFile Then Log("++++++++++++++++++++++++++++")
            If LogFile Then Log("Contact")
            If LogFile Then Log("++++++++++++++++++++++++++++")

            ' The binding source exists so that AddNew further down can create a new
            ' CustomSubEntityGallanex through the entity list.
            Dim dailyActivityBindingSource As New System.Windows.Forms.BindingSource
            Dim contactList As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex) = CustomSubEntity.GetEntityList(Me.gEntityManager, Nothing, Nothing)
            dailyActivityBindingSource.DataSource = contactList
            q = Now '*** used in elapsed time tracking during development.

            ' counter is the 1-based number of the row being processed, not a percentage.
            Dim counter As Integer = 0
            If LogFile Then Log("============================DataRow For")
            For Each contactImport As System.Data.DataRow In contactTable.Tables(0).Rows
                counter = counter + 1
                ' Progress is reported before cancellation is checked, so the row that sees the
                ' cancel request is reported but not imported, and e.Cancel is set before the loop
                ' ends.
                bgwContact.ReportProgress(counter)
                If bgwContact.CancellationPending Then
                    e.Cancel = True
                    Exit For
                End If
                u = Now '*** used in elapsed time tracking during development.

                If LogFile Then Log("Create contact lookup")
                ' Every row uses the same form-level contact: each new record is linked to it, and
                ' its ID appears in every error message.
                Dim enquiryContact As Act.Framework.Contacts.Contact = Me.gContact
                ' Rebuilt for each row, so lookup values never carry over from one row to the
                ' next.
                Dim tempAL As New ArrayList
                For Each row As System.Data.DataRow In mappingTable.Tables(0).Rows
                    ' Only mapping rows flagged "True" in column 2 feed the lookup values. A null
                    ' or blank cell adds an empty string, and tempAL is
                    ' later read by the position a field has in subEntityFields.
                    If Not row.Item(2) Is DBNull.Value Then ' only do non empty rows
                        ' The flag test is case-insensitive, so "true", "TRUE" and "True" all mark
                        ' a key column.
                        If row.Item(2).ToString.ToUpper = "True".ToUpper Then
                            If Not contactImport.Item(row.Item(0)) Is DBNull.Value Then
                                If contactImport.Item(row.Item(0)).ToString.Trim <> "" Then
                                    tempAL.Add(contactImport.Item(row.Item(0).ToString).ToString)
                                Else
                                    tempAL.Add(String.Empty)
                                End If
                            Else
                                tempAL.Add(String.Empty)
                            End If
                        End If
                    End If
                Next
                If LogFile Then Log("============================ImportRow For")
                'so now we have al of the values we need to insert in correct order..

                Dim entity As CustomSubEntityGallanex = Nothing
                ' When the key fields include the table name followed by "ID" (for example
                ' "VisitID" if gStrTableName were "Visit"), the GUID alone picks the record;
                ' otherwise all key values are matched by criteria.
                If subEntityFields.Contains(gStrTableName & "ID") Then
                    ' An ID that is not a valid GUID leaves entity as Nothing, so a new record is
                    ' created for this row.
                    Try
                        ' Only FormatException is caught here. If tempAL holds fewer values than
                        ' the position of the ID field, the indexing error reaches the outer
                        ' handler and stops the whole import.
                        Dim subEntityGuid1 As Guid = New Guid(CType(tempAL(subEntityFields.IndexOf(gStrTableName & "ID")).ToString, String))
                        entity = CustomSubEntity.GetCustomSubEntityByGuid(subEntityGuid1, Me.gEntityManager)
                    Catch ex As FormatException
                        entity = Nothing
                    End Try
                Else
                    ' A Nothing result is handled the same way as an unmatched GUID: a new record
                    ' is created below.
                    entity = GetEntitybyCriteria(subEntityFields, tempAL, gEntityManager)
                End If

                ' BlnNew marks records created for this row, which are always filled and saved
                ' whatever selectedChildIndex is.
                Dim BlnNew = False
                If entity Is Nothing Then

                    ' AddNew returns Object; it is used directly as a CustomSubEntityGallanex
                    ' through late binding.
                    entity = dailyActivityBindingSource.AddNew

                    BlnNew = True

                    If LogFile Then Log("Entity Added")

                    ' The new record is linked to exactly one contact, the form's current contact.
                    entity.SetContacts(Me.gHostFramework.Contacts.GetContactAsContactList(enquiryContact))

                    ' setup some audit information
                    Dim Imported_Date As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString("Imported_Date", Me.gEntityManager)
                    ' The descriptor is only used to test whether the field exists before writing
                    ' through the alias lookup. Because this runs only on creation, re-importing
                    ' an existing record keeps its first import date.
                    If Imported_Date IsNot Nothing Then
                        CustomSubEntity.GetFieldDescriptorByAlias("Imported_Date", Me.gEntityManager).SetValue(entity, Date.Now)
                    End If

                End If
                ' For example, with selectedChildIndex 0 a row that matches an existing record is
                ' neither changed nor saved, while with 1 its mapped fields are overwritten and it
                ' is saved. New records are filled in either case.
                If selectedChildIndex <> 0 Or BlnNew Then
                    For Each field As System.Data.DataRow In mappingTable.Tables(0).Rows
                        ' Mapping rows with a blank target field are not written, though they can
                        ' still act as lookup keys through column 2.
                        If field.Item(1).ToString <> "" Then
                            'get the field to be imported FieldName 
                            Dim strfieldName As String = Nothing
                            strfieldName = field.Item(1).ToString
                            'get the field from the imported file ImportField
                            Dim strimportfield As String = Nothing
                            strimportfield = field.Item(0).ToString
                            If LogFile Then Log("strFieldName: " & strfieldName & "  strImportField: " & strimportfield)
                            If LogFile Then Log("============================ImportColumn For")
                            'now find the correct column in activityTable
                            For counter2 As Integer = 0 To contactTable.Tables(0).Columns.Count - 1
                                If contactTable.Tables(0).Columns(counter2).Caption.ToString = strimportfield Then
                                    ' The descriptor is resolved by any name to test that the
                                    ' field exists and to get its type. The value itself is always
                                    ' written through the alias lookup.
                                    Dim descriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(strfieldName, Me.gEntityManager)
                                    ' Only the exact target name "Record Manager" takes this path,
                                    ' and it sets the manager from a user name rather than writing
                                    ' a field value.
                                    If strfieldName = "Record Manager" Then

                                        '***** Record manager code *************
                                        Dim UserFullName As String = Nothing
                                        UserFullName = contactImport(counter2).ToString
                                        ' The cell text is used as the user name. An unknown name
                                        ' is reported but not added to debugImportedCount, and the
                                        ' record is saved with its previous manager.
                                        If Not Me.gHostFramework.Users.GetUser(UserFullName) Is Nothing Then
                                            entity.SetRecordManager(Me.gHostFramework.Users.GetUser(UserFullName))
                                        Else
                                            TrackError("Record manager not changed to: value: " & UserFullName, False)
                                        End If
                                    Else
                                        ' A target field name that resolves to no descriptor is
                                        ' skipped without an error. Type codes with no Case below
                                        ' are skipped the same way.
                                        If Not descriptor Is Nothing Then
                                            Select Case descriptor.ACTFieldType
                                                ' Text-like codes: a cell that is blank after
                                                ' trimming leaves the existing value as it is, while
                                                ' a non-blank value is written untrimmed.
                                                Case 1, 3, 4, 5, 6, 16, 17 'character/ also use this for drop downs and serial numbers

                                                    Try
                                                        If Not IsDBNull(contactImport(counter2)) Then
                                                            Dim strPassedText As String = Nothing
                                                            strPassedText = contactImport(counter2).ToString
                                                            If strPassedText.Trim <> Nothing And strPassedText.Trim <> "" Then
                                                                CustomSubEntity.GetFieldDescriptorByAlias(strfieldName, Me.gEntityManager).SetValue(entity, strPassedText)
                                                                If LogFile Then Log("Char: " & strPassedText)
                                                            End If
                                                        End If
                                                    Catch ex As Exception
                                                        ' Each caught field error is numbered and reported,
                                                        ' and the loop goes on to the next mapping row, so
                                                        ' one bad cell does not block the rest of the
                                                        ' record.
                                                        debugImportedCount += 1
                                                        TrackError(debugImportedCount.ToString & ". Error: field not added: " & strfieldName & " value: " & contactImport(counter2).ToString & " reason: " & ex.Message & "Contact: " & enquiryContact.ID.ToString, False)
                                                    End Try
                                                    Exit Select
                                                ' Integer field: the cell is converted with
                                                ' StripNonNumeric and Convert.ToInt64. What gets
                                                ' written depends on the cell's runtime type, as the
                                                ' three branches below show.
                                                Case 7 'numeric
                                                    Try
                                                        If Not IsDBNull(contactImport(counter2)) Then
                                                            Dim IntPassed As Integer = 0 'setting value to have a test
                                                            If TypeOf (contactImport(counter2)) Is Double Then
                                                                ' The Int64 result is narrowed into an Integer, so a
                                                                ' value outside Integer range throws
                                                                ' OverflowException and is counted as a field error.
                                                                ' Text that does not parse after stripping fails the
                                                                ' same way.
                                                                IntPassed = Convert.ToInt64(Strings.StripNonNumeric(CStr(contactImport(counter2))))
                                                                ' Both branches write the value, so a Double cell is
                                                                ' always written, including 0.
                                                                If IntPassed = Nothing Then
                                                                    Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByAlias(strfieldName, Me.gEntityManager).SetValue(entity, IntPassed)
                                                                    If LogFile Then Log("Number: " & IntPassed.ToString)
                                                                ElseIf IntPassed <> 0 Then
                                                                    Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByAlias(strfieldName, Me.gEntityManager).SetValue(entity, IntPassed)
                                                                    If LogFile Then Log("Number: " & IntPassed.ToString)
                                                                End If
                                                            ElseIf TypeOf (contactImport(counter2)) Is String Then
                                                                If Not contactImport(counter2).Trim = "" Then
                                                                    IntPassed = Convert.ToInt64(Strings.StripNonNumeric(CStr(contactImport(counter2))))
                                                                    If IntPassed <> Nothing Then
                                                                        Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByAlias(strfieldName, Me.gEntityManager).SetValue(entity, IntPassed)
                                                                        If LogFile Then Log("Number: " & IntPassed.ToString)
                                                                    End If
                                                                End If
                                                            Else
                                                                ' Cells of any other type are compared with 0 first,
                                                                ' and zero values are not written.
                                                                If contactImport(counter2) <> 0 Then
                                                                    IntPassed = Convert.ToInt64(Strings.StripNonNumeric(CStr(contactImport(counter2))))
                                                                    If IntPassed <> Nothing Then
                                                                        Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByAlias(strfieldName, Me.gEntityManager).SetValue(entity, IntPassed)
                                                                        If LogFile Then Log("Number: " & IntPassed.ToString)
                                                                    End If
                                                                End If
                                                            End If
                                                        End If
                                                    Catch ex As Exception
                                                        debugImportedCount += 1
                                                        TrackError(debugImportedCount.ToString & ". Error: field not added: " & strfieldName & " value: " & contactImport(counter2).ToString & " reason: " & ex.Message & "Contact: " & enquiryContact.ID.ToString, False)
                                                    End Try
                                                    Exit Select
                                                ' Decimal fields follow the integer rules: Double
                                                ' cells are always written, and String or other
                                                ' cells only when non-zero. There is no Integer
                                                ' narrowing, so large values do not overflow here.
                                                Case 8, 9 'numeric and decimal
                                                    Try
                                                        If Not IsDBNull(contactImport(counter2)) Then
                                                            Dim decPassed As Decimal = Nothing 'setting value to have a test
                                                            If TypeOf (contactImport(counter2)) Is Double Then
                                                                decPassed = Convert.ToDecimal(Strings.StripNonNumeric(CStr(contactImport(counter2))))
                                                                If decPassed = Nothing Then
                                                                    Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByAlias(strfieldName, Me.gEntityManager).SetValue(entity, decPassed)
                                                                    If LogFile Then Log("Number: " & decPassed.ToString)
                                                                ElseIf decPassed <> Nothing Then
                                                                    Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByAlias(strfieldName, Me.gEntityManager).SetValue(entity, decPassed)
                                                                    If LogFile Then Log("Number: " & decPassed.ToString)
                                                                End If
                                                            ElseIf TypeOf (contactImport(counter2)) Is String Then
                                                                If Not contactImport(counter2).Trim = "" Then
                                                                    decPassed = Convert.ToDecimal(Strings.StripNonNumeric(CStr(contactImport(counter2))))
                                                                    If decPassed <> Nothing Then
                                                                        Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByAlias(strfieldName, Me.gEntityManager).SetValue(entity, decPassed)
                                                                        If LogFile Then Log("Number: " & decPassed.ToString)
                                                                    End If
                                                                End If
                                                            Else
                                                                If contactImport(counter2) <> 0 Then
                                                                    decPassed = Convert.ToDecimal(Strings.StripNonNumeric(CStr(contactImport(counter2))))
                                                                    If decPassed <> Nothing Then
                                                                        Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByAlias(strfieldName, Me.gEntityManager).SetValue(entity, decPassed)
                                                                        If LogFile Then Log("Number: " & decPassed.ToString)
                                                                    End If
                                                                End If
                                                            End If
                                                        End If
                                                    Catch ex As Exception
                                                        debugImportedCount += 1
                                                        TrackError(debugImportedCount.ToString & ". Error: field not added: " & strfieldName & " value: " & contactImport(counter2).ToString & " reason: " & ex.Message & "Contact: " & enquiryContact.ID.ToString, False)
                                                    End Try
                                                    Exit Select
                                                ' Date fields: a cell that IsDate rejects is skipped
                                                ' silently, without being counted as an error.
                                                Case 10, 13 '"AnnualEvent", "Date"
                                                    Try
                                                        If Not IsDBNull(contactImport(counter2)) Then
                                                            If IsDate(contactImport(counter2)) Then
                                                                Dim DtePassed As Date = Nothing
                                                                DtePassed = CDate(contactImport(counter2))
                                                                ' Comparing with Nothing compares with Date's
                                                                ' default value, so a cell that converts to that
                                                                ' value is not written.
                                                                If DtePassed <> Nothing And IsDate(DtePassed) Then
                                                                    Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByAlias(strfieldName, Me.gEntityManager).SetValue(entity, DtePassed)
                                                                    If LogFile Then Log("AnnualEvent/Date: " & DtePassed.ToString)
                                                                End If
                                                            End If
                                                        End If
                                                    Catch ex As Exception
                                                        debugImportedCount += 1
                                                        TrackError(debugImportedCount.ToString & ". Error: field not added: " & strfieldName & " value: " & contactImport(counter2).ToString & " reason: " & ex.Message & "Contact: " & enquiryContact.ID.ToString, False)
                                                    End Try
                                                    Exit Select
                                                Case 12 '"DateTime"
                                                    Try
                                                        If Not IsDBNull(contactImport(counter2)) Then
                                                            Dim DTPassed As Date = Nothing
                                                            If IsDate(contactImport(counter2)) Then
                                                                ' The cell is assigned to a Date through implicit
                                                                ' conversion after the IsDate check, and the same
                                                                ' default-value rule then applies.
                                                                DTPassed = contactImport(counter2)
                                                                If DTPassed <> Nothing And IsDate(DTPassed) Then
                                                                    Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByAlias(strfieldName, Me.gEntityManager).SetValue(entity, DTPassed)
                                                                    If LogFile Then Log("DateTime: " & DTPassed.ToString)
                                                                End If
                                                            End If
                                                        End If
                                                    Catch ex As Exception
                                                        debugImportedCount += 1
                                                        TrackError(debugImportedCount.ToString & ". Error: field not added: " & strfieldName & " value: " & contactImport(counter2).ToString & " reason: " & ex.Message & "Contact: " & enquiryContact.ID.ToString, False)
                                                    End Try
                                                    Exit Select
                                                ' Time fields have no IsDate guard, so text that is
                                                ' not a date makes CDate throw, and the cell is
                                                ' counted as an error rather than skipped.
                                                Case 11 '"Time"
                                                    Try
                                                        If Not IsDBNull(contactImport(counter2)) Then
                                                            Dim DtePassed As Date = Nothing
                                                            DtePassed = CDate(contactImport(counter2))
                                                            ' CDate of a time-only string such as "14:30" gives
                                                            ' a Date with only a time part, so 14:30:00 is
                                                            ' written. "00:00" equals the default Date and is
                                                            ' not written.
                                                            If DtePassed <> Nothing And IsDate(DtePassed) Then
                                                                ' Only the TimeOfDay TimeSpan is stored; any date
                                                                ' part of the cell is dropped.
                                                                Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByAlias(strfieldName, Me.gEntityManager).SetValue(entity, DtePassed.TimeOfDay)
                                                                If LogFile Then Log("Time: " & DtePassed.ToString)
                                                            End If
                                                        End If
                                                    Catch ex As Exception
                                                        debugImportedCount += 1
                                                        TrackError(debugImportedCount.ToString & ". Error: field not added: " & strfieldName & " value: " & contactImport(counter2).ToString & " reason: " & ex.Message & "Contact: " & enquiryContact.ID.ToString, False)
                                                    End Try
                                                    Exit Select
                                                ' Yes/No fields: the cell is trimmed and compared
                                                ' without regard to case.
                                                Case 0
                                                    Try
                                                        If Not IsDBNull(contactImport(counter2)) Then

                                                            Dim blnPassed As Boolean

                                                            Dim strPassed As String = Nothing
                                                            strPassed = Trim(contactImport(counter2).ToString)
                                                            blnPassed = False
                                                            'now determine if it is "Yes"
                                                            If strPassed.ToUpper = "T" Or strPassed.ToUpper = "TRUE" Or strPassed.ToUpper = "Y" Or strPassed.ToUpper = "YES" Or strPassed = "1" Then
                                                                ' Accepted true forms are T, TRUE, Y, YES and 1. For
                                                                ' example " yes " trims and upper-cases to "YES" and
                                                                ' is written as True.
                                                                blnPassed = True
                                                                Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByAlias(strfieldName, Me.gEntityManager).SetValue(entity, blnPassed)
                                                                If LogFile Then Log("YesNo: " & blnPassed.ToString)
                                                                'now determine if it is "No"
                                                            ElseIf strPassed.ToUpper = "F" Or strPassed.ToUpper = "FALSE" Or strPassed.ToUpper = "N" Or strPassed.ToUpper = "NO" Or strPassed = "0" Then
                                                                blnPassed = False
                                                                Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByAlias(strfieldName, Me.gEntityManager).SetValue(entity, blnPassed)
                                                                If LogFile Then Log("YesNo: " & blnPassed.ToString)
                                                            End If
                                                        End If
                                                    Catch ex As Exception
                                                        debugImportedCount += 1
                                                        TrackError(debugImportedCount.ToString & ". Error: field not added: " & strfieldName & " value: " & contactImport(counter2).ToString & " reason: " & ex.Message & "Contact: " & enquiryContact.ID.ToString, False)
                                                    End Try
                                                    Exit Select
                                                ' Grid fields are never written by the import.
                                                Case 14 ' grid so cant do any clever stuff
                                                    Exit Select
                                            End Select
                                        End If
                                    End If
                                    ' Only the first column whose caption matches is used for this
                                    ' mapping row.
                                    Exit For
                                End If
                            Next
                            If LogFile Then Log("============================ImportColumn For End")
                        End If
                    Next 'field
                    If LogFile Then Log("============================ImportRow For End")

                    ' Save runs only inside the update branch, so matched records skipped under
                    ' selectedChildIndex 0 are never saved.
                    Try
                        ' A failed save is counted as an error, and the next row is still
                        ' processed.
                        entity.Update()
                    Catch ex As Exception
                        If LogFile Then Log(ex.Message)
                        debugImportedCount += 1
                        TrackError(debugImportedCount.ToString & ". Error: record not saved. reason: " & ex.Message & "Contact: " & enquiryContact.ID.ToString, False)
                    End Try

                End If
                y = Now '*** used in elapsed time tracking during development.
                Dim dbg As TimeSpan = y.Subtract(u) '*** used in elapsed time tracking during development.
            Next 'contact
            ' Reached after the last row or after a cancel, so gIntErrors holds the count of field
            ' and save errors either way.
            If LogFile Then Log("============================Contact For End")
            '----------------------------
            gIntErrors = debugImportedCount
        Catch ex As Exception
            ' Any exception not caught per field or per save ends the whole import here. It is
            ' reported and counted as an error.
            debugImportedCount += 1
            ' The number includes every field and save error counted before the failure, so
            ' gIntErrors reflects them all.
            TrackError(debugImportedCount.ToString & ". Error: import stopped. reason: " & ex.Message, False)
            gIntErrors = debugImportedCount
            If LogFile Then Log("--------------ERROR---Import Contact Data------------------------------")
            If LogFile Then Log(ex.Message)
            If LogFile Then Log(ex.StackTrace)
            If LogFile Then Log("-----------------------------------------------------------------------")
        End Try
    End Sub

#End Region

End Class
