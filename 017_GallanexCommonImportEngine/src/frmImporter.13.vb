' Imports one ACT group, and one record of the custom table named by gStrTableName, for each row
' of the first table in the imported data set, on a background worker. For every row the mapping
' table splits the row's cells into group key values and custom-table key values, finds or creates
' the group, and optionally writes the mapped group fields. It then finds or creates the custom
' sub-entity, attaches it to that group, and writes the mapped custom-table fields. The work runs
' in a fixed order: group first, then sub-entity, because the sub-entity is attached to the group
' and error messages quote the group ID. It uses the form's HostFramework, LogFile, gStrTableName
' and the timing fields, and leaves the field-error count in gIntErrors when the loop ends.
#Region " Imports "

Imports Act.Framework.CustomEntities
Imports Act.Framework.Database

Imports Gallanex.Common.Classes

#End Region

Partial Public Class frmImporter
    Inherits System.Windows.Forms.Form

#Region " Background Worker Methods "

    ''' <summary>
    ''' Everything arrives through e.Argument as a BackgroundArgs, so this handler reads no import
    ''' settings from its caller beyond that object, apart from the multiple-attach checkbox and the
    ''' form fields named in the overview.
    ''' </summary>
    Private Sub bgwGroup_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwGroup.DoWork

        Dim dsImportedData As New System.Data.DataSet
        Dim dsMappings As New System.Data.DataSet
        Dim Args As New BackgroundArgs

        Try
            Args = e.Argument
            dsImportedData = Args.ImportedData
            dsMappings = Args.Mappings

            Dim ImportEntityFields As ArrayList
            Dim SubEntityFields As ArrayList
            ' EntityFields and SubEntityFields hold the key field names for the group and the
            ' custom table; later lookups index the per-row value lists by position in these
            ' lists.
            ImportEntityFields = Args.EntityFields
            SubEntityFields = Args.SubEntityFields

            ' A nonzero SelectedParentIndex lets existing groups have their mapped fields
            ' overwritten, and a nonzero SelectedChildIndex does the same for existing
            ' sub-entities; with zero, only newly created records get field values.
            Dim SelectedParent As Integer = Args.SelectedParentIndex
            Dim SelectedChild As Integer = Args.SelectedChildIndex
            ' CustomTableKey, together with the form checkbox, decides whether a matched
            ' sub-entity gains the row's group in addition to its current groups or has its groups
            ' replaced.
            Dim CustomTableKey As Boolean = Args.CustomTableKey

            If LogFile Then Log("++++++++++++++++++++++++++++")
            If LogFile Then Log("group")
            If LogFile Then Log("++++++++++++++++++++++++++++")
            Dim dtStartRow As System.Data.DataRow
            ' Only failures inside the per-field and group-attach handlers increment this count;
            ' missing descriptors and failed sub-entity updates are tracked without incrementing
            ' it.
            Dim intErrorCount As Integer = 0
            Dim mGroupDescriptor As CustomEntityDescriptor = Nothing

            If mGroupDescriptor Is Nothing Then mGroupDescriptor = Classes.CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, gStrTableName)
            ' The manager built from the descriptor is passed to every custom-table lookup and
            ' field-descriptor call below, so all of them work against the same custom table.
            Dim mGroupSub As CustomSubEntityManager(Of CustomSubEntityGallanex) = Me.HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(mGroupDescriptor)
            If LogFile Then Log("EntityDescriptor: " & mGroupDescriptor.Name.ToString)

            Dim mlistBindingsource As New System.Windows.Forms.BindingSource
            ' Sub-entities are created through this binding source, so each new record is added to
            ' the list returned by GetEntityList.
            Dim mlistCustomEntityRemote As CustomEntityList(Of CustomSubEntityGallanex) = Classes.CustomSubEntity.GetEntityList(mGroupSub, Nothing, Nothing)
            mlistBindingsource.DataSource = mlistCustomEntityRemote

            BgImportTime = Date.Now()
            Dim intRows As Integer = 0

            If LogFile Then Log("============================DataRow For")
            ' Only the first table of the imported data set is read; with no rows the loop is
            ' skipped and gIntErrors becomes 0.
            For Each dtStartRow In dsImportedData.Tables(0).Rows() ' ' Loop Rows
                intRows = intRows + 1
                ' The 1-based row count is reported, not a percentage, so with 250 rows the last
                ' report is 250.
                bgwGroup.ReportProgress(intRows)


                ' Cancellation is checked once per row before any work, so a row already started
                ' always finishes; gIntErrors is still written after the loop exits.
                If bgwGroup.CancellationPending Then
                    e.Cancel = True
                    Exit For
                End If

                BgRowStartTime = Date.Now


                Dim dtImport As System.Data.DataRow
                Dim gGroup As Act.Framework.Groups.Group = Nothing

                ' ListImports collects group key values and ListGroups collects custom-table key
                ' values for this row only, in mapping-table order.
                Dim ListImports As New ArrayList
                Dim ListGroups As New ArrayList

                ' Each mapping row names a source column in column 0 and a target table in column
                ' 1, and column 3 is a flag; a mapping row whose flag is DBNull or False adds
                ' nothing to either list.
                For Each dtImport In dsMappings.Tables(0).Rows() 'loop mapping fields

                    If Not dtImport(3) Is DBNull.Value Then
                        If dtImport(1).ToString.ToUpper = "group".ToUpper Then
                            If dtImport(3) = True Then
                                ' An empty string is added for a DBNull cell so that positions
                                ' stay aligned with the key field lists; for example, if GROUPID
                                ' is the second key field, its value must be the second entry of
                                ' ListImports.
                                If Not dtStartRow(dtImport(0)) Is DBNull.Value Then
                                    ListImports.Add(dtStartRow(dtImport(0).ToString).ToString)
                                Else
                                    'No value - so remove any value from previous import row that has already been added
                                    ListImports.Add(String.Empty)
                                End If
                            End If
                        Else
                            If dtImport(3) = True Then
                                If Not dtStartRow(dtImport(0)) Is DBNull.Value Then
                                    ListGroups.Add(dtStartRow(dtImport(0).ToString).ToString)
                                Else
                                    'No value - so remove any value from previous import row that has already been added
                                    ListGroups.Add(String.Empty)
                                End If
                            End If
                        End If
                    End If

                Next

                ' If GROUPID is a key, a non-empty value must parse as a Guid. An empty value
                ' creates a new group. A malformed value throws and is caught by the outer
                ' handler, which stops all remaining rows.
                If ImportEntityFields.Contains("GROUPID") Then
                    Dim TikrITEmIDValue As String = ""

                    ' This relies on ListImports holding the group key values in the same order as
                    ' ImportEntityFields; a shorter ListImports makes Item throw and ends the
                    ' import.
                    TikrITEmIDValue = CStr(ListImports.Item(ImportEntityFields.IndexOf("GROUPID")))


                    If TikrITEmIDValue.Trim <> "" Then
                        Dim ParentIDs(0) As Guid
                        ' The Guid constructor accepts only a well-formed Guid string, so any
                        ' other text throws here.
                        ParentIDs(0) = New Guid(TikrITEmIDValue.ToString)

                        ' An ID that matches no group leaves gGroup as Nothing, which leads to a
                        ' new group being created below rather than an error.
                        Dim glFound As Act.Framework.Groups.GroupList = HostFramework.Groups.GetGroupsByID(Nothing, ParentIDs)
                        If glFound IsNot Nothing AndAlso glFound.Count > 0 Then gGroup = glFound(0)
                    End If

                Else
                    ' Without a GROUPID key, the match is made by GetGroupbyCriteria from the key
                    ' fields and this row's values.
                    gGroup = Me.GetGroupbyCriteria(ImportEntityFields, ListImports)
                End If
                Dim mBlnNEwGroup As Boolean = False

                ' Each row that finds no match creates its own group, so two rows with identical
                ' unmatched keys create two groups.
                If gGroup Is Nothing Then
                    gGroup = HostFramework.Groups.CreateGroup()
                    mBlnNEwGroup = True
                    If LogFile Then Log("group Added")
                End If

                ' Existing groups keep their field values unless a parent option is selected; a
                ' new group always gets the mapped values.
                If SelectedParent <> 0 Or mBlnNEwGroup Then

                    If LogFile Then Log("============================group For")


                    Dim gGroupField As Act.Framework.Groups.GroupFieldDescriptor = Nothing
                    For Each dtImport In dsMappings.Tables(0).Rows()

                        ' Mapping rows here are read by column name; "Excel Fields" names the
                        ' source column in the imported row and "Table Fields" names the group
                        ' field.
                        If dtImport("Table Name").ToString.ToUpper = "group".ToUpper And dtImport("Table Fields").ToString <> String.Empty Then

                            Try
                                gGroupField = Nothing
                                ' The descriptor is resolved from the field text by
                                ' Classes.Groups.GetGroupFieldDescriptorByANY; Nothing means no
                                ' group field matched.
                                gGroupField = Classes.Groups.GetGroupFieldDescriptorByANY(dtImport("Table Fields").ToString, Me.HostFramework)
                                If Not gGroupField Is Nothing Then

                                    ' A DBNull cell converts to an empty string, so empty and
                                    ' missing cells are both skipped and never clear an existing
                                    ' value.
                                    If gGroupField.IsReadOnly = False And dtStartRow.Item(dtImport("Excel Fields")).ToString <> "" Then

                                        ' Decimal and Number values go through Convert, so text
                                        ' such as "abc" throws and is caught per field; every type
                                        ' not listed is written as text.
                                        Select Case gGroupField.ACTFieldType

                                            Case FieldDataType.Decimal
                                                gGroupField.SetValue(gGroup, System.Convert.ToDecimal(dtStartRow.Item(dtImport("Excel Fields"))))
                                            Case FieldDataType.Number
                                                gGroupField.SetValue(gGroup, System.Convert.ToInt32(dtStartRow.Item(dtImport("Excel Fields"))))
                                            ' Only TRUE, YES, 1, FALSE, NO and 0 are recognised,
                                            ' case-insensitively; a value such as "Y" leaves the
                                            ' field unchanged.
                                            Case FieldDataType.YesNo
                                                If dtStartRow.Item(dtImport("Excel Fields")).ToString.ToUpper = "TRUE" Then
                                                    gGroupField.SetValue(gGroup, True)
                                                ElseIf dtStartRow.Item(dtImport("Excel Fields")).ToString.ToUpper = "YES" Then
                                                    gGroupField.SetValue(gGroup, True)
                                                ElseIf dtStartRow.Item(dtImport("Excel Fields")).ToString.ToUpper = "1" Then
                                                    gGroupField.SetValue(gGroup, True)
                                                ElseIf dtStartRow.Item(dtImport("Excel Fields")).ToString.ToUpper = "FALSE" Then
                                                    gGroupField.SetValue(gGroup, False)
                                                ElseIf dtStartRow.Item(dtImport("Excel Fields")).ToString.ToUpper = "NO" Then
                                                    gGroupField.SetValue(gGroup, False)
                                                ElseIf dtStartRow.Item(dtImport("Excel Fields")).ToString.ToUpper = "0" Then
                                                    gGroupField.SetValue(gGroup, False)
                                                Else
                                                End If

                                            ' Fields of every other type, including dates, receive
                                            ' the cell's text unchanged.
                                            Case Else
                                                gGroupField.SetValue(gGroup, dtStartRow.Item(dtImport("Excel Fields")).ToString)

                                        End Select

                                        ' The GROUP_NAME fallback applies when the name cell is
                                        ' empty whether or not the field is read-only, so a group
                                        ' never gets a blank name from this import.
                                        If LogFile Then Log("Addgroup field: " & gGroupField.ToString & " value: " & dtStartRow.Item(dtImport("Excel Fields")).ToString)
                                    ElseIf gGroupField.Alias = "GROUP_NAME" And dtStartRow.Item(dtImport("Excel Fields")).ToString = "" Then
                                        gGroupField.SetValue(gGroup, "Imported no group name")
                                    End If
                                Else
                                    ' The error number shown is the current count, which is not
                                    ' incremented here.
                                    Me.TrackError(intErrorCount.ToString & ". Field  descriptor is empty: " & dtImport("Table Fields").ToString, False)
                                End If
                            Catch ex As Exception

                                ' A failure on one group field is only logged, not counted or
                                ' tracked, and the remaining fields of the row are still written.
                                If LogFile Then Log("--------------ERROR----------------------------------------------------")
                                If LogFile Then Log(ex.Message)

                                If LogFile Then Log(ex.StackTrace)
                                If LogFile Then Log("-----------------------------------------------------------------------")

                            End Try

                        End If

                    Next
                    If LogFile Then Log("============================group For End")

                    ' Saves all field values set above in one update; a failure here falls to the
                    ' outer handler and stops the import.
                    gGroup.Update()
                    If LogFile Then Log("group Updated")


                End If

                'Check if record already exists
                If LogFile Then Log("============================ImportRow For")

                Dim gOwner As CustomSubEntityGallanex = Nothing

                ' The custom table's key is the table name followed by "ID"; with that key, a
                ' non-empty value must be a valid Guid or the whole import stops.
                If SubEntityFields.Contains(gStrTableName & "ID") Then

                    If ListGroups(SubEntityFields.IndexOf(gStrTableName & "ID")).ToString.Trim <> "" Then
                        ' As with the group key, ListGroups must list values in SubEntityFields
                        ' order for this index to pick the ID column.
                        Dim strFieldGuid As Guid = New Guid(ListGroups(SubEntityFields.IndexOf(gStrTableName & "ID")).ToString)
                        gOwner = Classes.CustomSubEntity.GetCustomSubEntityByGuid(strFieldGuid, mGroupSub)
                    End If

                Else

                    ' Without the ID key the sub-entity is found from its key fields and this
                    ' row's values.
                    gOwner = Me.GetEntitybyCriteria(SubEntityFields, ListGroups, mGroupSub)
                End If


                Dim mBlnNewOwner As Boolean = False
                If gOwner Is Nothing Then
                    ' A new sub-entity starts with only this row's group, and its fields are
                    ' always written below because mBlnNewOwner is set.
                    gOwner = mlistBindingsource.AddNew()
                    mBlnNewOwner = True
                    If LogFile Then Log("Entity Added")
                    gOwner.SetGroups(HostFramework.Groups.GetGroupAsGroupList(gGroup))
                Else
                    ' The checkbox is read from the form on each row, so its value at that moment
                    ' decides between adding the group and replacing the groups.
                    If CustomTableKey = True And Me.cbxAttachMultipleEntitiesToCustomTable.Checked = True Then

                        ' Any exception in this block is tracked and counted.
                        Try

                            ' Within this block any exception, from reading groups through the
                            ' update, is tracked and counted; the row then continues with its
                            ' fields.
                            Dim gl As Act.Framework.Groups.GroupList = gOwner.GetGroups(Nothing)
                            If gl IsNot Nothing Then
                                ' A VB array bound of gl.Count gives gl.Count + 1 slots; with two
                                ' current groups, slots 0 and 1 hold them and slot 2 receives this
                                ' row's group.
                                Dim ids(gl.Count) As Guid
                                For i As Integer = 0 To gl.Count - 1
                                    ids(i) = gl(i).ID
                                Next
                                ' The ID is appended without checking whether the group is already
                                ' attached.
                                ids(gl.Count) = gGroup.ID

                                gOwner.SetGroups(Classes.Groups.GetGroupListByIDs(HostFramework, Nothing, ids))

                                gOwner.Update()
                            Else
                                ' A sub-entity with no group list gets this row's group alone.
                                gOwner.SetGroups(HostFramework.Groups.GetGroupAsGroupList(gGroup))
                                gOwner.Update()
                            End If

                        Catch ex As Exception
                            intErrorCount = intErrorCount + 1
                            Me.TrackError(intErrorCount.ToString & ". Error: groups not attached: " & ex.Message & "Group: " & gGroup.ID.ToString, False)
                        End Try
                    Else
                        ' This replaces the sub-entity's groups with the row's group; the change
                        ' is saved only by the update after the field loop, which runs when
                        ' SelectedChild is nonzero or the owner is new.
                        gOwner.SetGroups(HostFramework.Groups.GetGroupAsGroupList(gGroup))
                    End If

                End If


                ' Same rule as for groups: field values on an existing sub-entity are rewritten
                ' only when a child option is selected.
                If SelectedChild <> 0 Or mBlnNewOwner Then


                    For Each dtImport In dsMappings.Tables(0).Rows()

                        'Only interested in other tables (not groups as handled above separately
                        If dtImport(1).ToString.ToUpper <> "group".ToUpper And dtImport(2).ToString <> "" Then


                            ' Here mapping columns are read by index: column 2 is the target field
                            ' name and column 0 the source column, and mapping rows with an empty
                            ' column 2 are skipped.
                            Dim strFieldName As String = Nothing
                            strFieldName = dtImport(2).ToString

                            Dim strImportField As String = Nothing
                            strImportField = dtImport(0).ToString

                            If LogFile Then Log("strFieldName: " & strFieldName & "  strImportField: " & strImportField)

                            Dim oFieldDescriptor As CustomEntityFieldDescriptor

                            If LogFile Then Log("============================ImportColumn For")

                            Dim i As Integer
                            ' The source column is found by comparing each column's Caption with
                            ' the mapping's source name; with no match, nothing is written for
                            ' that mapping row.
                            For i = 0 To dsImportedData.Tables(0).Columns.Count - 1

                                If dsImportedData.Tables(0).Columns(i).Caption.ToString = strImportField Then

                                    ' The descriptor is only used to choose the field type; values
                                    ' are written through a second lookup by alias with the same
                                    ' name.
                                    oFieldDescriptor = Classes.CustomSubEntity.GetFieldDescriptorByANYString(strFieldName, mGroupSub)

                                    ' Record Manager is handled by name before the descriptor
                                    ' check, so it works even if no descriptor matches.
                                    If strFieldName = "Record Manager" Then

                                        Dim strRMUsername As String = Nothing
                                        strRMUsername = dtStartRow(i).ToString

                                        ' The cell text is used as a user name; an unknown name is
                                        ' tracked but not counted, and the record manager stays as
                                        ' it was.
                                        If Not Me.HostFramework.Users.GetUser(strRMUsername) Is Nothing Then
                                            gOwner.SetRecordManager(Me.HostFramework.Users.GetUser(strRMUsername))
                                        Else
                                            Me.TrackError("Record manager not changed to: value: " & strRMUsername, False)
                                        End If

                                    ElseIf Not oFieldDescriptor Is Nothing Then

                                        ' Memo fields and any type not listed in this Select Case
                                        ' are never written.
                                        Select Case oFieldDescriptor.ACTFieldType

                                            ' All text-like types share one path: the cell's text
                                            ' is written as is after a blank check.
                                            Case FieldDataType.Character, FieldDataType.Phone, FieldDataType.Email, _
                                                    FieldDataType.URL, FieldDataType.InitialCaps, FieldDataType.Lowercase, FieldDataType.Uppercase

                                                Try
                                                    If Not IsDBNull(dtStartRow(i)) Then
                                                        Dim strOut As String = Nothing
                                                        strOut = dtStartRow(i).ToString
                                                        ' Blank or whitespace-only text is skipped, so an
                                                        ' empty cell never clears an existing value.
                                                        If Not strOut.Trim() = Nothing And Not strOut.Trim() = "" Then 'Blank 
                                                            Classes.CustomSubEntity.GetFieldDescriptorByAlias(strFieldName, mGroupSub).SetValue(gOwner, strOut)
                                                            If LogFile Then
                                                                Log("Char: " & strOut)
                                                            End If
                                                        End If
                                                    End If
                                                Catch ex As Exception
                                                    intErrorCount = intErrorCount + 1

                                                    Me.TrackError(intErrorCount.ToString & ". Error: field not added: " & strFieldName & " value: " & dtStartRow(i).ToString & " reason: " & ex.Message & "Group: " & gGroup.ID.ToString, False)
                                                End Try

                                            ' Numbers are written as Integer; the Long from
                                            ' Convert.ToInt64 is narrowed on assignment, so a
                                            ' value outside the Integer range throws and is
                                            ' counted as a field error.
                                            Case FieldDataType.Number

                                                Try
                                                    If Not IsDBNull(dtStartRow(i)) Then

                                                        Dim strOut As Integer = 0
                                                        ' Both branches under this test write the value, so
                                                        ' a Double cell writes zero as well as non-zero
                                                        ' values.
                                                        If TypeOf dtStartRow(i) Is Double Then
                                                            strOut = Convert.ToInt64(Utilities.Strings.StripNonNumeric(dtStartRow(i)))
                                                            If strOut = 0 Then
                                                                Classes.CustomSubEntity.GetFieldDescriptorByAlias(strFieldName, mGroupSub).SetValue(gOwner, strOut)

                                                                If LogFile Then
                                                                    Log("Number: " & strOut.ToString)
                                                                End If
                                                            ElseIf strOut <> 0 Then
                                                                Classes.CustomSubEntity.GetFieldDescriptorByAlias(strFieldName, mGroupSub).SetValue(gOwner, strOut)

                                                                If LogFile Then
                                                                    Log("Number: " & strOut.ToString)
                                                                End If
                                                            End If

                                                        ElseIf TypeOf dtStartRow(i) Is String Then


                                                            ' A blank string is skipped, and a string that
                                                            ' converts to zero is not written, so "0" in a text
                                                            ' cell leaves the field unchanged.
                                                            If Not dtStartRow(i).Trim = "" Then 'Blank 
                                                                strOut = Convert.ToInt64(Utilities.Strings.StripNonNumeric(dtStartRow(i)))
                                                                If strOut <> 0 Then
                                                                    Classes.CustomSubEntity.GetFieldDescriptorByAlias(strFieldName, mGroupSub).SetValue(gOwner, strOut)
                                                                    If LogFile Then
                                                                        Log("Number: " & strOut.ToString)
                                                                    End If
                                                                End If
                                                            End If

                                                        Else
                                                            ' Cells of any other type are compared with zero
                                                            ' first and, like strings, zero is never written.
                                                            If Not dtStartRow(i) = 0 Then

                                                                strOut = Convert.ToInt64(Utilities.Strings.StripNonNumeric(dtStartRow(i)))
                                                                If strOut <> 0 Then
                                                                    Classes.CustomSubEntity.GetFieldDescriptorByAlias(strFieldName, mGroupSub).SetValue(gOwner, strOut)

                                                                    If LogFile Then
                                                                        Log("Number: " & strOut.ToString)
                                                                    End If
                                                                End If
                                                            End If
                                                        End If

                                                    End If
                                                Catch ex As Exception

                                                    intErrorCount = intErrorCount + 1

                                                    Me.TrackError(intErrorCount.ToString & ". Error: field not added: " & strFieldName & " value: " & dtStartRow(i).ToString & " reason: " & ex.Message & "Group: " & gGroup.ID.ToString, False)

                                                End Try
                                            ' Currency and Decimal follow the same three cases as
                                            ' Number, using Convert.ToDecimal so fractions are
                                            ' kept.
                                            Case FieldDataType.Currency, FieldDataType.Decimal

                                                Try
                                                    If Not IsDBNull(dtStartRow(i)) Then

                                                        ' Assigning Nothing gives a Decimal zero.
                                                        Dim strOut As Decimal = Nothing


                                                        If TypeOf dtStartRow(i) Is Double Then


                                                            strOut = Convert.ToDecimal(Utilities.Strings.StripNonNumeric(dtStartRow(i)))
                                                            If strOut = 0 Then
                                                                Classes.CustomSubEntity.GetFieldDescriptorByAlias(strFieldName, mGroupSub).SetValue(gOwner, strOut)

                                                                If LogFile Then
                                                                    Log("Number: " & strOut.ToString)
                                                                End If
                                                            ElseIf strOut <> 0 Then
                                                                Classes.CustomSubEntity.GetFieldDescriptorByAlias(strFieldName, mGroupSub).SetValue(gOwner, strOut)

                                                                If LogFile Then
                                                                    Log("Number: " & strOut.ToString)
                                                                End If
                                                            End If

                                                        ElseIf TypeOf dtStartRow(i) Is String Then


                                                            If Not dtStartRow(i).Trim = "" Then 'Blank 
                                                                strOut = Convert.ToDecimal(Utilities.Strings.StripNonNumeric(dtStartRow(i)))
                                                                If strOut <> 0 Then
                                                                    Classes.CustomSubEntity.GetFieldDescriptorByAlias(strFieldName, mGroupSub).SetValue(gOwner, strOut)

                                                                    If LogFile Then Log("Number: " & strOut.ToString)
                                                                End If
                                                            End If
                                                        Else
                                                            If Not dtStartRow(i) = 0 Then
                                                                strOut = Convert.ToDecimal(Utilities.Strings.StripNonNumeric(dtStartRow(i)))
                                                                If strOut <> 0 Then
                                                                    Classes.CustomSubEntity.GetFieldDescriptorByAlias(strFieldName, mGroupSub).SetValue(gOwner, strOut)

                                                                    If LogFile Then
                                                                        Log("Number: " & strOut.ToString)
                                                                    End If
                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                                Catch ex As Exception

                                                    intErrorCount = intErrorCount + 1

                                                    Me.TrackError(intErrorCount.ToString & ". Error: field not added: " & strFieldName & " value: " & dtStartRow(i).ToString & " reason: " & ex.Message & "Group: " & gGroup.ID.ToString, False)

                                                End Try

                                            ' Dates are converted with CType, so a text cell that
                                            ' is not a recognisable date throws and is counted as
                                            ' a field error.
                                            Case FieldDataType.AnnualEvent, FieldDataType.Date
                                                Try

                                                    If Not IsDBNull(dtStartRow(i)) Then

                                                        Dim mdatStartDate As DateTime = Nothing
                                                        mdatStartDate = CType(dtStartRow(i), DateTime)
                                                        ' Comparing with Nothing tests for the DateTime
                                                        ' default, 1 January of year 1, so that value is
                                                        ' never written; IsDate is always True for a
                                                        ' DateTime.
                                                        If Not mdatStartDate = Nothing And IsDate(mdatStartDate) = True Then
                                                            Classes.CustomSubEntity.GetFieldDescriptorByAlias(strFieldName, mGroupSub).SetValue(gOwner, mdatStartDate)

                                                            If LogFile Then Log("AnnualEvent/Date: " & mdatStartDate.ToString)
                                                        End If
                                                    End If
                                                Catch ex As Exception

                                                    intErrorCount = intErrorCount + 1

                                                    Me.TrackError(intErrorCount.ToString & ". Error: field not added: " & strFieldName & " value: " & dtStartRow(i).ToString & " reason: " & ex.Message & "Group: " & gGroup.ID.ToString, False)

                                                End Try

                                            ' DateTime fields take the same conversion and
                                            ' default-value check as dates and receive the full
                                            ' date and time.
                                            Case FieldDataType.DateTime

                                                Try

                                                    If Not IsDBNull(dtStartRow(i)) Then

                                                        Dim mdatStartDate As DateTime = Nothing
                                                        mdatStartDate = CType(dtStartRow(i), DateTime)
                                                        If Not mdatStartDate = Nothing And IsDate(mdatStartDate) = True Then
                                                            Classes.CustomSubEntity.GetFieldDescriptorByAlias(strFieldName, mGroupSub).SetValue(gOwner, mdatStartDate)

                                                            If LogFile Then Log("DateTime: " & mdatStartDate.ToString)
                                                        End If
                                                    End If
                                                Catch ex As Exception

                                                    intErrorCount = intErrorCount + 1

                                                    Me.TrackError(intErrorCount.ToString & ". Error: field not added: " & strFieldName & " value: " & dtStartRow(i).ToString & " reason: " & ex.Message & "Group: " & gGroup.ID.ToString, False)

                                                End Try

                                            Case FieldDataType.Time

                                                Try

                                                    If Not IsDBNull(dtStartRow(i)) Then

                                                        Dim mdatStartDate As DateTime = Nothing
                                                        mdatStartDate = CType(dtStartRow(i), DateTime)
                                                        If Not mdatStartDate = Nothing And IsDate(mdatStartDate) = True Then
                                                            ' Only the time-of-day part, as a TimeSpan, is
                                                            ' written; a cell holding 14:30 on any date writes
                                                            ' 14:30:00.
                                                            Classes.CustomSubEntity.GetFieldDescriptorByAlias(strFieldName, mGroupSub).SetValue(gOwner, mdatStartDate.TimeOfDay)

                                                            If LogFile Then Log("Time: " & mdatStartDate.ToString)
                                                        End If
                                                    End If
                                                Catch ex As Exception

                                                    intErrorCount = intErrorCount + 1

                                                    Me.TrackError(intErrorCount.ToString & ". Error: field not added: " & strFieldName & " value: " & dtStartRow(i).ToString & " reason: " & ex.Message & "Group: " & gGroup.ID.ToString, False)

                                                End Try
                                            ' The cell text is trimmed and matched
                                            ' case-insensitively, except that "1" and "0" must
                                            ' match exactly; any other text, such as "maybe",
                                            ' leaves the field unchanged.
                                            Case FieldDataType.YesNo

                                                Try
                                                    If Not IsDBNull(dtStartRow(i)) Then
                                                        Dim strIN As String = Nothing
                                                        strIN = Microsoft.VisualBasic.Trim(dtStartRow(i).ToString)
                                                        Dim blnOut As Boolean = False
                                                        ' This list accepts T, Y, F and N as well, which the
                                                        ' group-field conversion above does not.
                                                        If strIN.ToUpper = "T" Or strIN.ToUpper = "TRUE" Or strIN.ToUpper = "Y" Or strIN.ToUpper = "YES" Or strIN = "1" Then
                                                            blnOut = True
                                                            Classes.CustomSubEntity.GetFieldDescriptorByAlias(strFieldName, mGroupSub).SetValue(gOwner, blnOut)
                                                            If LogFile Then Log("YesNo: " & blnOut.ToString)
                                                        ElseIf strIN.ToUpper = "F" Or strIN.ToUpper = "FALSE" Or strIN.ToUpper = "N" Or strIN.ToUpper = "NO" Or strIN = "0" Then
                                                            blnOut = False
                                                            Classes.CustomSubEntity.GetFieldDescriptorByAlias(strFieldName, mGroupSub).SetValue(gOwner, blnOut)

                                                            If LogFile Then Log("YesNo: " & blnOut.ToString)
                                                        End If

                                                    End If
                                                Catch ex As Exception

                                                    intErrorCount = intErrorCount + 1

                                                    Me.TrackError(intErrorCount.ToString & ". Error: field not added: " & strFieldName & " value: " & dtStartRow(i).ToString & " reason: " & ex.Message & "Group: " & gGroup.ID.ToString, False)

                                                End Try

                                            Case FieldDataType.Memo

                                        End Select

                                    End If

                                    ' Only the first column whose Caption matches is used, even if
                                    ' several columns share that caption.
                                    Exit For
                                End If

                            Next

                            If LogFile Then Log("============================ImportColumn For End")


                        End If 'Handle all other tables here-----------------------------

                    Next
                    If LogFile Then Log("============================ImportRow For End")

                    ' One update saves all field values for the row; a failure is tracked with the
                    ' current count but does not increment it, and the next row still runs.
                    Try

                        gOwner.Update()
                    Catch ex As Exception
                        Me.TrackError(intErrorCount.ToString & ". Error: " & ex.Message, False)
                    End Try

                End If

                ' The row's duration is measured from BgRowStartTime into ts.
                BgImportTimeEnd = Date.Now()
                Dim ts As System.TimeSpan = BgImportTimeEnd.Subtract(BgRowStartTime)
            Next
            If LogFile Then Log("============================group For End")

            ' gIntErrors is written here only when the row loop ends normally or by cancellation;
            ' when an exception reaches the outer handler it keeps its previous value.
            gIntErrors = intErrorCount

        Catch ex As Exception
            ' Exceptions from outside the per-field handlers end here, for example a malformed key
            ' Guid, a failed group update or an error in a lookup.
            If LogFile Then Log("--------------ERROR----------------------------------------------------")
            If LogFile Then Log(ex.Message)
            If LogFile Then Log(ex.StackTrace)
            If LogFile Then Log("-----------------------------------------------------------------------")
            ' Rethrowing ends the worker with the exception, which BackgroundWorker passes to
            ' RunWorkerCompleted through its Error property.
            Throw
        End Try
    End Sub
#End Region


End Class
