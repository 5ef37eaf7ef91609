' Imports rows from a DataSet into custom sub-entity records on a background worker, and links
' each new record to the opportunity held in gOpportunity. The bgwOpportunity DoWork handler gets
' the rows, a mapping table and the key field names from a BackgroundArgs argument. For each row
' it finds an existing record by GUID or by criteria, or creates one through a BindingSource over
' the entity list. Mapped columns are converted by the target field's ACT field type, written
' through field descriptors, and the record is saved with Update. Failures are counted, reported
' through TrackError and stored in gIntErrors, and the form-level time fields track the run and
' each row.
Imports DevComponents.DotNetBar
Imports System.Windows.Forms

Imports Janus.Windows
Imports Janus.Windows.GridEX
Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.Framework.Library
Imports Act.Framework.Campaigns
Imports Act.Framework.Accounts
Imports Act.Framework.Opportunities
Imports Act.Framework.MutableEntities
Imports Act.Framework.CustomEntities
Imports Act.Utilities
Imports Button = System.Windows.Forms.Button
Imports System.Runtime.InteropServices
Imports Microsoft.Office.Interop
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities

Partial Public Class frmImportFromEntity
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Form-level timestamps written by the import loop. StartTime is set once before the row loop,
    ''' TrackTime at the start of each row and EndTime at the end of each row, so they keep their
    ''' last values after the worker finishes.
    ''' </summary>
    Dim StartTime As Date
    Dim TrackTime As Date
    Dim EndTime As Date

    ''' <summary>
    ''' Runs on the worker thread for one whole import. Each source row goes through three steps:
    ''' key values are collected, a matching record is found or a new one is created, and then the
    ''' mapped fields are written and the record is saved. ErrorCount grows for every failed field,
    ''' failed save or stopping error, and ends in gIntErrors.
    ''' </summary>
    Private Sub bgwOpportunity_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwOpportunity.DoWork
        Dim ErrorCount As Integer = 0
        Try
            Dim ImportedData As New DataSet
            Dim Mappings As New DataSet
            Dim Args As New BackgroundArgs
            ' The caller supplies a BackgroundArgs through RunWorkerAsync. Its four members drive
            ' the loop: ImportedData holds the source rows, Mappings pairs source columns with
            ' target fields, SubEntityFields names the key fields, and SelectedChildIndex decides
            ' whether matched records are updated.
            Args = e.Argument
            ImportedData = Args.ImportedData
            Mappings = Args.Mappings
            Dim EntityFields As ArrayList = Args.SubEntityFields
            Dim ChildIndexSelected As Integer = Args.SelectedChildIndex
            ' Logging throughout is gated on LogFile, so with it off only TrackError and LogError
            ' report anything.
            If LogFile Then Log("++++++++++++++++++++++++++++")
            If LogFile Then Log("Opportunity")
            If LogFile Then Log("++++++++++++++++++++++++++++")
            Dim EntityBindingSource As New BindingSource
            ' The list is loaded with two Nothing arguments and bound to EntityBindingSource,
            ' whose AddNew later creates the record for any row that has no match.
            Dim EntityList As CustomEntityList(Of CustomSubEntityGallanex) = Classes.CustomSubEntity.GetEntityList(gEntityManager, Nothing, Nothing)
            EntityBindingSource.DataSource = EntityList
            StartTime = Now()
            Dim RowCount As Integer = 0
            If LogFile Then Log("============================DataRow For")
            ' Only the first table of the imported DataSet is read, and rows are processed in
            ' table order.
            For Each DataRow As System.Data.DataRow In ImportedData.Tables(0).Rows
                ' Cancellation is checked before each row is started, so a row already in progress
                ' is finished and saved first. Setting e.Cancel marks the run as cancelled for the
                ' RunWorkerCompleted handler.
                If bgwOpportunity.CancellationPending Then
                    e.Cancel = True
                    Exit For
                End If
                RowCount = RowCount + 1
                ' The 1-based row number is passed as the progress value, so the third row reports
                ' 3 rather than a percentage.
                bgwOpportunity.ReportProgress(RowCount)
                TrackTime = Now()

                Dim EntityRevised As Opportunity
                ' Every row uses the same opportunity from gOpportunity, both to link new records
                ' and to identify the opportunity in error messages.
                EntityRevised = gOpportunity
                Dim alHeadingList As New ArrayList
                Dim alRowData As New ArrayList
                ' Mapping rows are read by position: column 0 is the source column name, column 1
                ' the target field name and column 2 a key flag. Only rows whose flag reads "true"
                ' in any letter case contribute values here.
                For Each DataRow1 As System.Data.DataRow In Mappings.Tables(0).Rows
                    If Not DataRow1.Item(2) Is DBNull.Value Then
                        If DataRow1.Item(2).ToString().ToUpper() = "True".ToUpper() Then
                            ' Null key cells become empty strings, so alRowData keeps one entry
                            ' per flagged mapping row. That order must match SubEntityFields,
                            ' because the lookup below finds values by their index in that list.
                            If Not DataRow.Item(DataRow1.Item(0)) Is DBNull.Value Then
                                alRowData.Add(DataRow(DataRow1(0).ToString()).ToString)
                            Else
                                alRowData.Add(String.Empty)
                            End If
                        End If
                    End If
                Next
                Dim oCustomEntity As CustomSubEntityGallanex = Nothing
                ' When the key fields include the table name plus "ID" (table "Projects" gives
                ' "ProjectsID"), the record is found by GUID. An empty or non-GUID cell leaves
                ' oCustomEntity as Nothing, so a new record is created for this row.
                If EntityFields.Contains(gStrTableName & "ID") Then
                    If LogFile Then Log("============================Get new entity row")
                    Try
                        Dim key As Guid = New Guid(alRowData(EntityFields.IndexOf(gStrTableName & "ID")).ToString)
                        oCustomEntity = Classes.CustomSubEntity.GetCustomSubEntityByGuid(key, gEntityManager)
                    Catch ex As FormatException
                        oCustomEntity = Nothing
                    End Try
                Else
                    If LogFile Then Log("============================Get entity row")
                    ' Without the ID field, matching is handed to GetEntitybyCriteria with the key
                    ' names and their values in matching order. A Nothing result leads to a new
                    ' record below.
                    oCustomEntity = GetEntitybyCriteria(EntityFields, alRowData, gEntityManager)
                End If
                Dim NewRecord As Boolean = False
                If oCustomEntity Is Nothing Then
                    oCustomEntity = EntityBindingSource.AddNew
                    NewRecord = True
                    If LogFile Then Log("Entity Added")
                    ' Only newly created records are linked to the opportunity. Matched records
                    ' keep whatever links they already have.
                    oCustomEntity.SetOpportunities(gHostFramework.Opportunities.GetOpportunityAsOpportunityList(EntityRevised))
                End If
                ' New records are always filled in. A matched record is only overwritten and saved
                ' when SelectedChildIndex is non-zero; with 0, matched rows are left untouched and
                ' nothing is saved for them.
                If ChildIndexSelected <> 0 Or NewRecord Then
                    If LogFile Then Log("============================ImportRow For")
                    For Each DataRow1 As System.Data.DataRow In Mappings.Tables(0).Rows
                        ' A mapping row with an empty target field name is not imported, but it
                        ' can still act as a key column above.
                        If DataRow1.Item(1).ToString() = "" Then

                        Else
                            Dim StrFieldName As String = Nothing
                            StrFieldName = DataRow1.Item(1).ToString()
                            Dim ImportData As String = Nothing
                            ImportData = DataRow1.Item(0).ToString()
                            If LogFile Then Log("strFieldName: " & StrFieldName & "  strImportField: " & ImportData)
                            If LogFile Then Log("============================ImportColumn For")
                            For intCol As Integer = 0 To ImportedData.Tables(0).Columns.Count - 1
                                ' DataColumn.Caption returns the column name when no caption was
                                ' set, so source columns are matched by their names in that case.
                                ' Only the first matching column is used, because the loop exits
                                ' after it.
                                If ImportedData.Tables(0).Columns.Item(intCol).Caption.ToString() = ImportData Then
                                    ' The descriptor found here from any form of the field name
                                    ' decides the conversion. Each write below looks the field up
                                    ' again by alias and casts it to MutableEntityFieldDescriptor
                                    ' before calling SetValue.
                                    Dim FieldID As CustomEntityFieldDescriptor = Classes.CustomSubEntity.GetFieldDescriptorByANYString(StrFieldName, gEntityManager)

                                    ' "Record Manager" is handled by name before the field type is
                                    ' checked. The cell text must name an existing user; otherwise
                                    ' TrackError reports it, but this does not increase
                                    ' ErrorCount.
                                    If StrFieldName = "Record Manager" Then
                                        Dim RecordUser As String = Nothing
                                        RecordUser = DataRow.Item(intCol).ToString
                                        If Not gHostFramework.Users.GetUser(RecordUser) Is Nothing Then
                                            oCustomEntity.SetRecordManager(gHostFramework.Users.GetUser(RecordUser))
                                        Else
                                            TrackError("Record manager not changed to: value: " & RecordUser, False)
                                        End If
                                        Exit For
                                    ElseIf Not FieldID Is Nothing Then
                                        Select Case FieldID.ACTFieldType
                                            ' Text-like types get the cell's string form
                                            ' unchanged. Null, empty and whitespace-only cells are
                                            ' skipped, so a blank import cell never clears an
                                            ' existing value.
                                            Case ACTFieldType.Char, ACTFieldType.Memo, ACTFieldType.AutoAllocatedID, ACTFieldType.AutoAllocatedIDNumber, ACTFieldType.Email, ACTFieldType.URL, ACTFieldType.Phone
                                                Try
                                                    If Not IsDBNull(DataRow.Item(intCol)) Then
                                                        Dim [Char] As String = Nothing
                                                        [Char] = DataRow.Item(intCol).ToString
                                                        If [Char].Trim <> Nothing And [Char].Trim <> "" Then
                                                            CType(Classes.CustomSubEntity.GetFieldDescriptorByAlias(StrFieldName, gEntityManager), MutableEntityFieldDescriptor).SetValue(oCustomEntity, [Char])
                                                            If LogFile Then Log("Char: " & [Char])
                                                        End If
                                                    End If

                                                Catch ex As Exception
                                                    ErrorCount = ErrorCount + 1
                                                    TrackError(ErrorCount.ToString() & ". Error: field not added: " & StrFieldName & " value: " & DataRow.Item(intCol).ToString() & " reason: " & ex.Message & "Opportunitu: " & EntityRevised.ID.ToString(), False)

                                                End Try
                                            ' Integer fields: the cell text goes through
                                            ' Strings.StripNonNumeric and then CInt. A Double cell
                                            ' is written even when the result is 0, while string
                                            ' and other cells are written only when the result is
                                            ' non-zero.
                                            Case ACTFieldType.Number
                                                Try
                                                    If Not IsDBNull(DataRow.Item(intCol)) Then

                                                        Dim Number As Integer = 0
                                                        If TypeOf DataRow.Item(intCol) Is Double Then
                                                            Number = CInt(Strings.StripNonNumeric(CStr(DataRow.Item(intCol))))
                                                            If Number = 0 Then
                                                                CType(Classes.CustomSubEntity.GetFieldDescriptorByAlias(StrFieldName, gEntityManager), MutableEntityFieldDescriptor).SetValue(oCustomEntity, Number)
                                                                If LogFile Then Log("Number: " & Number.ToString())
                                                            ElseIf Number <> 0 Then
                                                                CType(Classes.CustomSubEntity.GetFieldDescriptorByAlias(StrFieldName, gEntityManager), MutableEntityFieldDescriptor).SetValue(oCustomEntity, Number)
                                                                If LogFile Then Log("Number: " & Number.ToString())
                                                            End If
                                                        ElseIf TypeOf DataRow.Item(intCol) Is String Then
                                                            ' Blank strings are skipped before conversion, so
                                                            ' they do not reach CInt and are not counted as
                                                            ' errors.
                                                            If Not DataRow.Item(intCol).Trim() = "" Then
                                                                Number = CInt(Strings.StripNonNumeric(CStr(DataRow.Item(intCol))))
                                                                If Number <> 0 Then
                                                                    CType(Classes.CustomSubEntity.GetFieldDescriptorByAlias(StrFieldName, gEntityManager), MutableEntityFieldDescriptor).SetValue(oCustomEntity, Number)
                                                                    If LogFile Then Log("Number: " & Number.ToString())
                                                                End If
                                                            End If
                                                        ElseIf Not DataRow.Item(intCol) = 0 Then
                                                            Number = CInt(Strings.StripNonNumeric(CStr(DataRow.Item(intCol))))
                                                            If Number <> 0 Then
                                                                CType(Classes.CustomSubEntity.GetFieldDescriptorByAlias(StrFieldName, gEntityManager), MutableEntityFieldDescriptor).SetValue(oCustomEntity, Number)
                                                                If LogFile Then Log("Number: " & Number.ToString())
                                                            End If
                                                        End If
                                                    End If
                                                Catch ex As Exception
                                                    ErrorCount = ErrorCount + 1
                                                    TrackError(ErrorCount.ToString() & ". Error: field not added: " & StrFieldName & " value: " & DataRow.Item(intCol).ToString() & " reason: " & ex.Message & "Opportunitu: " & EntityRevised.ID.ToString(), False)
                                                End Try
                                            ' Currency and decimal fields follow the same rules as
                                            ' Number, but convert with CDec instead of CInt.
                                            Case ACTFieldType.Currency, ACTFieldType.Numeric
                                                Try
                                                    If Not IsDBNull(DataRow.Item(intCol)) Then
                                                        Dim Numeric As Decimal = 0
                                                        If TypeOf DataRow.Item(intCol) Is Double Then
                                                            Numeric = CDec(Strings.StripNonNumeric(CStr(DataRow.Item(intCol))))
                                                            If Numeric = 0 Then
                                                                CType(Classes.CustomSubEntity.GetFieldDescriptorByAlias(StrFieldName, gEntityManager), MutableEntityFieldDescriptor).SetValue(oCustomEntity, Numeric)
                                                                If LogFile Then Log("Number: " & Numeric.ToString())
                                                            ElseIf Numeric <> 0 Then
                                                                CType(Classes.CustomSubEntity.GetFieldDescriptorByAlias(StrFieldName, gEntityManager), MutableEntityFieldDescriptor).SetValue(oCustomEntity, Numeric)
                                                                If LogFile Then Log("Number: " & Numeric.ToString())
                                                            End If
                                                        ElseIf TypeOf DataRow.Item(intCol) Is String Then
                                                            If Not DataRow.Item(intCol).Trim() = "" Then
                                                                Numeric = CDec(Strings.StripNonNumeric(CStr(DataRow.Item(intCol))))
                                                                If Numeric <> 0 Then
                                                                    CType(Classes.CustomSubEntity.GetFieldDescriptorByAlias(StrFieldName, gEntityManager), MutableEntityFieldDescriptor).SetValue(oCustomEntity, Numeric)
                                                                    If LogFile Then Log("Number: " & Numeric.ToString())
                                                                End If
                                                            End If
                                                        ElseIf Not DataRow.Item(intCol) = 0 Then
                                                            Numeric = CDec(Strings.StripNonNumeric(CStr(DataRow.Item(intCol))))
                                                            If Numeric <> 0 Then
                                                                CType(Classes.CustomSubEntity.GetFieldDescriptorByAlias(StrFieldName, gEntityManager), MutableEntityFieldDescriptor).SetValue(oCustomEntity, Numeric)
                                                                If LogFile Then Log("Number: " & Numeric.ToString())
                                                            End If
                                                        End If
                                                    End If
                                                Catch ex As Exception
                                                    ErrorCount = ErrorCount + 1
                                                    TrackError(ErrorCount.ToString() & ". Error: field not added: " & StrFieldName & " value: " & DataRow.Item(intCol).ToString() & " reason: " & ex.Message & "Opportunitu: " & EntityRevised.ID.ToString(), False)
                                                End Try
                                            ' CDate converts the cell, and any failure falls into
                                            ' the Catch below. The check only filters out the
                                            ' default Date value, which is never written.
                                            Case ACTFieldType.AnnualEvent, ACTFieldType.Date
                                                Try


                                                    If Not IsDBNull(DataRow.Item(intCol)) Then

                                                        Dim DateTime As Date
                                                        DateTime = CDate(DataRow.Item(intCol))
                                                        If DateTime <> Nothing And IsDate(DateTime) Then
                                                            CType(Classes.CustomSubEntity.GetFieldDescriptorByAlias(StrFieldName, gEntityManager), MutableEntityFieldDescriptor).SetValue(oCustomEntity, DateTime)
                                                            If LogFile Then Log("AnnualEvent/Date: " & DateTime.ToString())
                                                        End If
                                                    End If
                                                Catch ex As Exception
                                                    ErrorCount = ErrorCount + 1
                                                    TrackError(ErrorCount.ToString() & ". Error: field not added: " & StrFieldName & " value: " & DataRow.Item(intCol).ToString() & " reason: " & ex.Message & "Opportunitu: " & EntityRevised.ID.ToString(), False)
                                                End Try
                                            ' Date-and-time fields receive the full converted Date
                                            ' value.
                                            Case ACTFieldType.DateTime
                                                Try

                                                    If Not IsDBNull(DataRow.Item(intCol)) Then
                                                        Dim DateTime As Date
                                                        DateTime = CDate(DataRow.Item(intCol))
                                                        If DateTime <> Nothing And IsDate(DateTime) Then
                                                            CType(Classes.CustomSubEntity.GetFieldDescriptorByAlias(StrFieldName, gEntityManager), MutableEntityFieldDescriptor).SetValue(oCustomEntity, DateTime)
                                                            If LogFile Then Log("DateTime: " & DateTime.ToString())
                                                        End If
                                                    End If
                                                Catch ex As Exception
                                                    ErrorCount = ErrorCount + 1
                                                    TrackError(ErrorCount.ToString() & ". Error: field not added: " & StrFieldName & " value: " & DataRow.Item(intCol).ToString() & " reason: " & ex.Message & "Opportunitu: " & EntityRevised.ID.ToString(), False)
                                                End Try
                                            ' Only the time of day is stored: a cell of 2:30 PM is
                                            ' written as the TimeSpan 14:30:00, and its date part
                                            ' is dropped.
                                            Case ACTFieldType.Time
                                                Try
                                                    If Not IsDBNull(DataRow.Item(intCol)) Then
                                                        Dim DateTime As Date
                                                        DateTime = CDate(DataRow.Item(intCol))
                                                        If DateTime <> Nothing And IsDate(DateTime) Then
                                                            CType(Classes.CustomSubEntity.GetFieldDescriptorByAlias(StrFieldName, gEntityManager), MutableEntityFieldDescriptor).SetValue(oCustomEntity, DateTime.TimeOfDay)
                                                            If LogFile Then Log("Time: " & DateTime.ToString())
                                                        End If
                                                    End If
                                                Catch ex As Exception
                                                    ErrorCount = ErrorCount + 1
                                                    TrackError(ErrorCount.ToString() & ". Error: field not added: " & StrFieldName & " value: " & DataRow.Item(intCol).ToString() & " reason: " & ex.Message & "Opportunitu: " & EntityRevised.ID.ToString(), False)
                                                End Try
                                            ' The trimmed text is compared without regard to case.
                                            ' T, TRUE, Y, YES and 1 write True, and F, FALSE, N,
                                            ' NO and 0 write False. Any other text, including an
                                            ' empty cell, leaves the field unchanged.
                                            Case ACTFieldType.YesNo
                                                Try
                                                    If Not IsDBNull(DataRow.Item(intCol)) Then
                                                        Dim StrYesNo As String
                                                        StrYesNo = vbNullString
                                                        StrYesNo = Trim(DataRow.Item(intCol).ToString)
                                                        Dim YesNo As Boolean = False
                                                        If StrYesNo.ToUpper = "T" Or StrYesNo.ToUpper = "TRUE" Or StrYesNo.ToUpper = "Y" Or StrYesNo.ToUpper = "YES" Or StrYesNo = "1" Then
                                                            YesNo = True
                                                            CType(Classes.CustomSubEntity.GetFieldDescriptorByAlias(StrFieldName, gEntityManager), MutableEntityFieldDescriptor).SetValue(oCustomEntity, YesNo)
                                                            If LogFile Then Log("YesNo: " & YesNo.ToString())
                                                        ElseIf StrYesNo.ToUpper = "F" Or StrYesNo.ToUpper = "FALSE" Or StrYesNo.ToUpper = "N" Or StrYesNo.ToUpper = "NO" Or StrYesNo = "0" Then
                                                            YesNo = False
                                                            CType(Classes.CustomSubEntity.GetFieldDescriptorByAlias(StrFieldName, gEntityManager), MutableEntityFieldDescriptor).SetValue(oCustomEntity, YesNo)
                                                            If LogFile Then Log("YesNo: " & YesNo.ToString())
                                                        End If
                                                    End If

                                                Catch ex As Exception
                                                    ErrorCount = ErrorCount + 1
                                                    TrackError(ErrorCount.ToString() & ". Error: field not added: " & StrFieldName & " value: " & DataRow.Item(intCol).ToString() & " reason: " & ex.Message & "Opportunitu: " & EntityRevised.ID.ToString(), False)
                                                End Try
                                            ' These field types receive no value from the import.
                                            Case ACTFieldType.None
                                            Case ACTFieldType.CalculatedNumber
                                            Case ACTFieldType.CalculatedNumeric
                                        End Select


                                    End If
                                    ' Leaves the column scan after the first column whose caption
                                    ' matches, whether or not a value was written.
                                    Exit For
                                End If
                            Next
                            If LogFile Then Log("============================ImportColumn For End")
                        End If
                    Next
                    If LogFile Then Log("============================ImportRow For End")
                    ' A failed save goes to LogError and is added to ErrorCount, and the
                    ' import moves on to the next row.
                    Try
                        ' This is the single save for the row, made after every mapping row has
                        ' been processed.
                        oCustomEntity.Update()

                    Catch ex As Exception

                        LogError.Write(ex, "Import Opportunity Data Line")
                        ErrorCount = ErrorCount + 1
                        TrackError(ErrorCount.ToString() & ". Error: record not saved. reason: " & ex.Message & "Opportunity: " & EntityRevised.ID.ToString(), False)
                    End Try
                End If
                ' ElapsedTime holds the time spent on this row, from TrackTime to EndTime.
                EndTime = Now()
                Dim ElapsedTime As TimeSpan = EndTime.Subtract(TrackTime)
            Next
            If LogFile Then Log("============================Opportunity For End")
            ' Reached after the loop ends normally or is cancelled. If the outer Catch runs,
            ' it sets gIntErrors.
            gIntErrors = ErrorCount
        Catch ex As Exception
            ' An error here stops the import; it is reported and counted, and the details below
            ' need LogFile.
            ErrorCount = ErrorCount + 1
            ' An exception here ends the whole loop: rows after the failing point are not
            ' processed, and the count stored in gIntErrors includes this stopping error.
            TrackError(ErrorCount.ToString() & ". Error: import stopped. reason: " & ex.Message, False)
            gIntErrors = ErrorCount
            If LogFile Then Log("--------------ERROR----------------------------------------------------")
            If LogFile Then Log(ex.Message)
            If LogFile Then Log(ex.StackTrace)
            If LogFile Then Log("-----------------------------------------------------------------------")
        End Try

    End Sub


End Class
