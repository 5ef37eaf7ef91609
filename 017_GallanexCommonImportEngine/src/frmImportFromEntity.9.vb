' Runs the group import on a background worker: each row of the first imported table is matched to
' an existing custom sub-entity, either by a GUID ID column or by the flagged key columns, or else
' it is added as a new record in the current group. Mapped columns are then converted according to
' the target field's type, written, and the record is saved. Per-field conversion errors, failed
' saves and any outer exception are counted in one local counter that is copied to gIntErrors. The
' worker argument must be a BackgroundArgs whose SubEntityFields order matches the order of the
' flagged mapping rows.
Imports Act.Framework
Imports Act.Framework.Extensions
Imports Act.Framework.Toolkit
Imports Act.Framework.Security
Imports Act.Framework.CustomEntityFields
Imports Act.Framework.MutableEntities
Imports Act.Framework.Groups
Imports Gallanex.Common.Classes

Imports Gallanex.Common.Data
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.Strings

Imports Act.Shared


Partial Public Class frmImportFromEntity
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Form-level timestamps written from the worker thread: start is set once before the row loop,
    ''' and rowStart and finish are set around each row.
    ''' </summary>
    Private start As DateTime
    Private rowStart As DateTime
    Private finish As DateTime

    Private Sub bgwGroup_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwGroup.DoWork
        ' Declared outside the Try so the outer Catch can still add to it. It counts errors across
        ' all rows, not per row, so the numbers prefixed to TrackError messages keep rising
        ' through the whole import.
        Dim i As Integer

        Try

            Dim intCount As Integer

            Dim objImportedData As New DataSet
            Dim objMappings As New DataSet
            Dim objSelectedFields As ArrayList
            Dim arguments As New BackgroundArgs

            Dim intSelectedChildItemIndex As Integer

            Dim objBindingSource As BindingSource
            Dim objCustomSubEntitylist As CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)

            Dim objPellenixGroup As Group


            ' The first Mappings table is read by position: column 0 is the import column caption,
            ' column 1 the target field name, and column 2 a True/False flag marking values used
            ' to locate an existing record.
            arguments = e.Argument 'BackgroundArgs,  what we sent in object form as the BackgroundWorker was kicked off

            objImportedData = arguments.ImportedData
            objMappings = arguments.Mappings

            objSelectedFields = arguments.SubEntityFields
            intSelectedChildItemIndex = arguments.SelectedChildIndex

            If LogFile = True Then
                Log("++++++++++++++++++++++++++++")
                Log("group")
                Log("++++++++++++++++++++++++++++")
            End If

            i = 0

            objBindingSource = New BindingSource

            ' The binding source wraps this list only so that AddNew can create new records.
            ' Existing records are looked up through the entity manager instead.
            objCustomSubEntitylist = CustomSubEntity.GetEntityList(Me.gEntityManager, Nothing, Nothing)
            objBindingSource.DataSource = objCustomSubEntitylist

            start = Now()

            intCount = 0

            If LogFile = True Then Log("============================DataRow For")

            ' Only the first table of the imported data is read, and each row yields at most one
            ' saved record.
            For Each rowData As DataRow In objImportedData.Tables.Item(0).Rows
                ' On cancel, rows already saved stay saved, and the code after the loop still
                ' copies the error count to gIntErrors.
                If Me.bgwGroup.CancellationPending Then
                    e.Cancel = True
                    Exit For
                Else
                    intCount += 1
                    ' The value reported is a running row number, not a percentage. For example,
                    ' the 250th row reports 250, so the progress handler must treat it as a count.
                    Me.bgwGroup.ReportProgress(intCount)

                    rowStart = Now()


                    ' Every row uses the same gGroup. It is only applied to records created below;
                    ' records that are found keep their existing groups.
                    objPellenixGroup = gGroup


                    Dim objGroupList As ArrayList
                    Dim objValueList As ArrayList
                    objValueList = New ArrayList
                    objGroupList = New ArrayList


                    ' Flagged values are appended in mapping-row order. The ID lookup and
                    ' GetEntitybyCriteria both rely on objGroupList lining up position by position
                    ' with objSelectedFields.
                    For Each myRow As DataRow In objMappings.Tables.Item(0).Rows
                        ' The flag is compared case-insensitively, so "true", "True" and "TRUE"
                        ' all mark a key column. A DBNull flag counts as not set.
                        If myRow.Item(2) IsNot DBNull.Value Then
                            If myRow.Item(2).ToString.ToUpper = "True".ToUpper Then

                                If rowData.Item(myRow.Item(0)) IsNot DBNull.Value Then
                                    'build list of values for the group
                                    objGroupList.Add(rowData.Item(myRow.Item(0).ToString).ToString)
                                Else
                                    ' An empty string is added in place of a null so later values
                                    ' keep their positions in the list.
                                    objGroupList.Add(String.Empty)
                                End If

                            End If

                        End If


                    Next



                    'Sub Entity load
                    Dim objSub As CustomSubEntityGallanex = Nothing

                    'only if sub id field is set get the entity row by its id
                    'otherwise get using the sub entity criteria

                    If objSelectedFields.Contains(gStrTableName & "ID") Then

                        ' The ID value is taken from objGroupList at the position the ID field
                        ' holds in objSelectedFields.
                        If LogFile = True Then Log("============================Get new entity row")

                        ' The key value for the ID field must be a GUID string. An empty or
                        ' malformed value leaves objSub as Nothing, so a new record is created.
                        Try
                            ' Only a FormatException is caught here. Any other exception from this
                            ' lookup, such as an index past the end of objGroupList, reaches the
                            ' outer handler and stops the remaining rows.
                            Dim objGuid As New Guid(objGroupList.Item(objSelectedFields.IndexOf(gStrTableName & "ID")).ToString)
                            objSub = CustomSubEntity.GetCustomSubEntityByGuid(objGuid, Me.gEntityManager)
                        Catch ex As FormatException
                            objSub = Nothing
                        End Try
                    Else
                        If LogFile = True Then Log("============================Get entity row")
                        ' A Nothing result from the criteria search is treated like an unknown ID:
                        ' a new record is created for this row.
                        objSub = GetEntitybyCriteria(objSelectedFields, objGroupList, Me.gEntityManager)
                    End If

                    If LogFile = True Then Log("============================ImportRow For")


                    Dim booUpdateSub As Boolean = False
                    If objSub Is Nothing Then
                        ' AddNew both creates the record and adds it to the bound list.
                        ' booUpdateSub marks it as new, so its fields are always written.
                        objSub = objBindingSource.AddNew()
                        booUpdateSub = True

                        If LogFile = True Then Log("Entity Added")

                        ' The group is assigned only when a record is created, before any field
                        ' values are set.
                        objSub.SetGroups(gHostFramework.Groups.GetGroupAsGroupList(objPellenixGroup))

                    End If


                    ' When SelectedChildIndex is 0 and a record was found, the row is skipped
                    ' entirely: no field is written and Update is not called. `Or` evaluates both
                    ' sides, which is harmless here because both are plain values.
                    If intSelectedChildItemIndex <> 0 Or booUpdateSub Then

                        For Each myRow As DataRow In objMappings.Tables.Item(0).Rows

                            ' Mapping rows with a blank target field are not written, although
                            ' they can still serve as lookup keys through the flag in column 2.
                            If myRow.Item(1).ToString <> "" Then
                                Dim strFieldName As String = Nothing
                                strFieldName = myRow.Item(1).ToString()

                                Dim strImportField As String = Nothing
                                strImportField = myRow.Item(0).ToString()

                                If LogFile = True Then Log("strFieldName: " & strFieldName & "  strImportField: " & strImportField)


                                If LogFile = True Then Log("============================ImportColumn For")

                                ' Import columns are matched by caption. If no caption equals
                                ' strImportField, the mapping has no effect on this row.
                                For iCol As Integer = 0 To objImportedData.Tables.Item(0).Columns.Count - 1

                                    If objImportedData.Tables.Item(0).Columns(iCol).Caption.ToString = strImportField Then
                                        ' The descriptor from this lookup only decides the type
                                        ' branch. The writes below fetch a descriptor again with
                                        ' GetFieldDescriptorByAlias, and if that call fails, the
                                        ' error is caught and counted like any other field error.
                                        Dim objFieldDescriptor As CustomEntities.CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(strFieldName, Me.gEntityManager)



                                        ' "Record Manager" is matched by exact name before any
                                        ' type handling, so it is applied even when no descriptor
                                        ' exists for it.
                                        If strFieldName = "Record Manager" Then
                                            Dim val As String
                                            val = Nothing

                                            val = rowData.Item(iCol).ToString()

                                            If Not gHostFramework.Users.GetUser(val) Is Nothing Then
                                                objSub.SetRecordManager(gHostFramework.Users.GetUser(val))
                                            Else
                                                ' An unknown user name leaves the record manager
                                                ' unchanged and is reported without adding to the
                                                ' error counter.
                                                TrackError("Record manager not changed to: value: " & val, False)

                                            End If

                                        ElseIf objFieldDescriptor IsNot Nothing Then
                                            ' Field types not listed in this Select, and
                                            ' TransparentId, cause no write and no error.
                                            Select Case objFieldDescriptor.ACTFieldType

                                                Case Database.FieldDataType.Text, Database.FieldDataType.ShortText, Database.FieldDataType.FavouriteUrl, _
                                                    Database.FieldDataType.LongText, Database.FieldDataType.Url, _
                                                    Database.FieldDataType.EntityRelationship, Database.FieldDataType.Folder

                                                    Try

                                                        If Not IsDBNull(rowData.Item(iCol)) Then
                                                            Dim val As String
                                                            val = Nothing

                                                            val = rowData.Item(iCol).ToString()

                                                            ' Comparing a String to Nothing in VB treats Nothing
                                                            ' as an empty string, so both tests reject a
                                                            ' whitespace-only value. A blank cell therefore
                                                            ' never clears an existing text value.
                                                            If val.Trim() <> Nothing And val.Trim <> "" Then
                                                                CustomSubEntity.GetFieldDescriptorByAlias(strFieldName, Me.gEntityManager).SetValue(objSub, val)
                                                                If LogFile = True Then Log("Char: " & val)

                                                            End If

                                                        End If


                                                    Catch ex As Exception
                                                        ' Each failure is numbered by the shared counter,
                                                        ' and the message names the field, the raw cell
                                                        ' value and the group ID.
                                                        i = i + 1

                                                        Me.TrackError(i.ToString & ". Error: field not added: " & strFieldName & " value: " & rowData.Item(iCol).ToString & " reason: " & ex.Message & "Group: " & objPellenixGroup.ID.ToString, False)
                                                    End Try

                                                Case Database.FieldDataType.Number
                                                    Try

                                                        If Not IsDBNull(rowData.Item(iCol)) Then
                                                            ' This is an Integer holding a Convert.ToInt64
                                                            ' result. A value outside the Integer range raises
                                                            ' an OverflowException, which the Catch below counts
                                                            ' as a field error.
                                                            Dim val As Integer
                                                            val = Nothing

                                                            ' The cell's runtime type decides whether zero is
                                                            ' written. A Double cell that converts to 0 is
                                                            ' stored as 0, while a String or other cell that
                                                            ' converts to 0 leaves the field unchanged.
                                                            If TypeOf (rowData.Item(iCol)) Is Double Then

                                                                val = Convert.ToInt64(StripNonNumeric(rowData.Item(iCol)))

                                                                ' Both branches perform the same write, so every
                                                                ' Double cell is written whatever its value.
                                                                If val = 0 Then
                                                                    CustomSubEntity.GetFieldDescriptorByAlias(strFieldName, Me.gEntityManager).SetValue(objSub, val)
                                                                    If LogFile = True Then Log("Number: " & val.ToString())

                                                                ElseIf val <> 0 Then
                                                                    CustomSubEntity.GetFieldDescriptorByAlias(strFieldName, Me.gEntityManager).SetValue(objSub, val)
                                                                    If LogFile = True Then Log("Number: " & val.ToString())
                                                                End If

                                                            ElseIf TypeOf (rowData.Item(iCol)) Is String Then

                                                                ' The late-bound Trim is only reached when the cell
                                                                ' is a String. An empty or whitespace-only string is
                                                                ' skipped without conversion.
                                                                If Not rowData.Item(iCol).Trim = "" Then

                                                                    val = Convert.ToInt64(StripNonNumeric(rowData.Item(iCol)))
                                                                    If val <> 0 Then
                                                                        CustomSubEntity.GetFieldDescriptorByAlias(strFieldName, Me.gEntityManager).SetValue(objSub, val)
                                                                        If LogFile = True Then Log("Number: " & val.ToString())
                                                                    End If
                                                                End If

                                                            Else
                                                                ' A non-String, non-Double cell, such as an Integer,
                                                                ' that equals 0 is skipped before StripNonNumeric is
                                                                ' called.
                                                                If Not rowData.Item(iCol) = 0 Then
                                                                    val = Convert.ToInt64(StripNonNumeric(rowData.Item(iCol)))
                                                                    If val <> 0 Then
                                                                        CustomSubEntity.GetFieldDescriptorByAlias(strFieldName, Me.gEntityManager).SetValue(objSub, val)
                                                                        If LogFile = True Then Log("Number: " & val.ToString())
                                                                    End If
                                                                End If


                                                            End If

                                                        End If


                                                    Catch ex As Exception
                                                        i = i + 1

                                                        Me.TrackError(i.ToString & ". Error: field not added: " & strFieldName & " value: " & rowData.Item(iCol).ToString & " reason: " & ex.Message & "Group: " & objPellenixGroup.ID.ToString, False)
                                                    End Try
                                                ' Currency follows the same rules as Number but
                                                ' converts to Decimal, so fractional amounts keep
                                                ' their digits.
                                                Case Database.FieldDataType.Currency, Database.FieldDataType.CurrencyList
                                                    Try

                                                        If Not IsDBNull(rowData.Item(iCol)) Then
                                                            Dim val As Decimal
                                                            val = Nothing

                                                            If TypeOf (rowData.Item(iCol)) Is Double Then

                                                                val = Convert.ToDecimal(StripNonNumeric(rowData.Item(iCol)))
                                                                ' As with Number, a Double cell of 0 is written
                                                                ' here, while a String cell that converts to 0 is
                                                                ' not.
                                                                If val = 0 Then
                                                                    CustomSubEntity.GetFieldDescriptorByAlias(strFieldName, Me.gEntityManager).SetValue(objSub, val)
                                                                    If LogFile = True Then Log("Number: " & val.ToString())

                                                                ElseIf val <> 0 Then
                                                                    CustomSubEntity.GetFieldDescriptorByAlias(strFieldName, Me.gEntityManager).SetValue(objSub, val)
                                                                    If LogFile = True Then Log("Number: " & val.ToString())

                                                                End If
                                                            ElseIf TypeOf (rowData.Item(iCol)) Is String Then

                                                                If Not rowData.Item(iCol).Trim = "" Then

                                                                    val = Convert.ToDecimal(StripNonNumeric(rowData.Item(iCol)))
                                                                    If val <> 0 Then
                                                                        CustomSubEntity.GetFieldDescriptorByAlias(strFieldName, Me.gEntityManager).SetValue(objSub, val)
                                                                        If LogFile = True Then Log("Number: " & val.ToString())
                                                                    End If
                                                                End If
                                                            Else

                                                                If Not rowData.Item(iCol) = 0 Then

                                                                    val = Convert.ToDecimal(StripNonNumeric(rowData.Item(iCol)))
                                                                    If val <> 0 Then
                                                                        CustomSubEntity.GetFieldDescriptorByAlias(strFieldName, Me.gEntityManager).SetValue(objSub, val)
                                                                        If LogFile = True Then Log("Number: " & val.ToString())
                                                                    End If
                                                                End If

                                                            End If

                                                        End If


                                                    Catch ex As Exception
                                                        i = i + 1

                                                        Me.TrackError(i.ToString & ". Error: field not added: " & strFieldName & " value: " & rowData.Item(iCol).ToString & " reason: " & ex.Message & "Group: " & objPellenixGroup.ID.ToString, False)
                                                    End Try

                                                ' Both Date kinds store the full Date value. A cell
                                                ' that CDate cannot parse raises an exception that
                                                ' is caught and counted below.
                                                Case Database.FieldDataType.AnnualEvent, Database.FieldDataType.Date
                                                    Try

                                                        If Not IsDBNull(rowData.Item(iCol)) Then
                                                            Dim val As Date
                                                            val = Nothing

                                                            val = CDate(rowData.Item(iCol))
                                                            ' #12:00:00 AM# equals the default Date, so an empty
                                                            ' date is not written. IsDate is always True for a
                                                            ' Date value, so the first test alone decides.
                                                            If val <> #12:00:00 AM# And IsDate(val) Then
                                                                CustomSubEntity.GetFieldDescriptorByAlias(strFieldName, Me.gEntityManager).SetValue(objSub, val)
                                                                If LogFile = True Then Log("AnnualEvent/Date: " & val.ToString())

                                                            End If
                                                        End If

                                                    Catch ex As Exception
                                                        i = i + 1

                                                        Me.TrackError(i.ToString & ". Error: field not added: " & strFieldName & " value: " & rowData.Item(iCol).ToString & " reason: " & ex.Message & "Group: " & objPellenixGroup.ID.ToString, False)
                                                    End Try

                                                Case Database.FieldDataType.DateTime
                                                    Try

                                                        If Not IsDBNull(rowData.Item(iCol)) Then
                                                            Dim val As Date
                                                            val = Nothing

                                                            ' DateTime keeps both the date and the time parts of
                                                            ' the cell.
                                                            val = CDate(rowData.Item(iCol))
                                                            If val <> #12:00:00 AM# And IsDate(val) Then
                                                                CustomSubEntity.GetFieldDescriptorByAlias(strFieldName, Me.gEntityManager).SetValue(objSub, val)
                                                                If LogFile = True Then Log("DateTime: " & val.ToString())
                                                            End If

                                                        End If


                                                    Catch ex As Exception
                                                        i = i + 1

                                                        Me.TrackError(i.ToString & ". Error: field not added: " & strFieldName & " value: " & rowData.Item(iCol).ToString & " reason: " & ex.Message & "Group: " & objPellenixGroup.ID.ToString, False)
                                                    End Try

                                                Case Database.FieldDataType.Time
                                                    Try

                                                        If Not IsDBNull(rowData.Item(iCol)) Then
                                                            Dim val As Date
                                                            val = Nothing

                                                            val = CDate(rowData.Item(iCol))
                                                            If val <> #12:00:00 AM# And IsDate(val) Then
                                                                ' Only the TimeSpan part is stored. For example,
                                                                ' "14:30" becomes 14:30:00. A cell of "00:00" parses
                                                                ' to the default Date and is skipped, so a midnight
                                                                ' time is never written.
                                                                CustomSubEntity.GetFieldDescriptorByAlias(strFieldName, Me.gEntityManager).SetValue(objSub, val.TimeOfDay)
                                                                If LogFile = True Then Log("Time: " & val.ToString())
                                                            End If
                                                        End If


                                                    Catch ex As Exception
                                                        i = i + 1

                                                        Me.TrackError(i.ToString & ". Error: field not added: " & strFieldName & " value: " & rowData.Item(iCol).ToString & " reason: " & ex.Message & "Group: " & objPellenixGroup.ID.ToString, False)
                                                    End Try

                                                Case Database.FieldDataType.YesNo
                                                    Try

                                                        If Not IsDBNull(rowData.Item(iCol)) Then
                                                            Dim val As String
                                                            val = Nothing

                                                            val = Trim(rowData.Item(iCol).ToString())

                                                            Dim bval As Boolean = False
                                                            ' After trimming, T, TRUE, Y, YES and 1 mean True,
                                                            ' matched case-insensitively, so a Boolean cell
                                                            ' whose ToString is "True" matches. Any other text,
                                                            ' such as "2" or "maybe", writes nothing.
                                                            If val.ToUpper = "T" Or val.ToUpper = "TRUE" Or val.ToUpper = "Y" Or val.ToUpper = "YES" Or val = "1" Then
                                                                bval = True
                                                                CustomSubEntity.GetFieldDescriptorByAlias(strFieldName, Me.gEntityManager).SetValue(objSub, bval)
                                                                If LogFile = True Then Log("YesNo: " & bval.ToString())

                                                            ElseIf val.ToUpper = "F" Or val.ToUpper = "FALSE" Or val.ToUpper = "N" Or val.ToUpper = "NO" Or val = "0" Then
                                                                bval = False
                                                                CustomSubEntity.GetFieldDescriptorByAlias(strFieldName, Me.gEntityManager).SetValue(objSub, bval)
                                                                If LogFile = True Then Log("YesNo: " & bval.ToString())

                                                            End If

                                                        End If

                                                    Catch ex As Exception
                                                        i = i + 1

                                                        Me.TrackError(i.ToString & ". Error: field not added: " & strFieldName & " value: " & rowData.Item(iCol).ToString & " reason: " & ex.Message & "Group: " & objPellenixGroup.ID.ToString, False)
                                                    End Try
                                                ' No write is made for TransparentId fields.
                                                Case Database.FieldDataType.TransparentId


                                            End Select

                                        End If

                                        ' Only the first column with a matching caption is used
                                        ' for each mapping row.
                                        Exit For
                                    End If

                                Next

                                If LogFile = True Then Log("============================ImportColumn For End")

                            End If
                        Next

                        If LogFile = True Then Log("============================ImportRow For End")

                        ' The save runs only when the field-writing branch ran, so a found record
                        ' with SelectedChildIndex 0 is never saved again.
                        Try

                            ' A failed save is logged and added to i, and the next row
                            ' still runs.
                            objSub.Update()
                        Catch ex As Exception
                            i = i + 1
                            LogError.Write(ex, "Import group Data Line")
                        End Try

                    End If


                End If
                ' finish is taken after every non-cancelled row, including rows that were skipped,
                ' so finish minus rowStart covers the lookup time as well.
                finish = Now()

                Dim ts As TimeSpan = finish.Subtract(rowStart)


            Next

            If LogFile = True Then Log("============================group For End")

            ' This is set when the loop ends normally or by cancellation; after an outer
            ' exception, the handler below sets it. The count excludes Record Manager failures.
            gIntErrors = i

        Catch ex As Exception
            ' Any exception outside the per-field handlers lands here and ends the remaining rows.
            ' It is always written to the error log and counted; the details below need LogFile.
            i = i + 1
            gIntErrors = i
            LogError.Write(ex, "Import group Data")
            ' Message and stack trace are written to the form's log only when LogFile is True.
            ' LogError receives the exception either way.
            If LogFile = True Then Log("--------------ERROR----------------------------------------------------")
            If LogFile = True Then Log(ex.Message)
            If LogFile = True Then Log(ex.StackTrace)
            If LogFile = True Then Log("-----------------------------------------------------------------------")

        End Try

    End Sub
End Class
