' Imports spreadsheet rows into the host database on a background thread, turning each row into an
' opportunity and a linked record of the custom sub-entity table named by gStrTableName. The
' DoWork handler reads a BackgroundArgs package holding the imported data, the column mappings,
' the key-field lists and the update flags. For each row, it finds or creates the opportunity,
' writes its mapped fields and saves it. It then finds or creates the custom record, links the
' opportunity to it and writes and saves the record's mapped fields. Shared form state is used
' throughout: LogFile and Log for tracing, TrackError for user-visible errors, the timestamps d, i
' and m, and gIntErrors, which receives the final error count.
#Region " Imports "

Imports ExcelApp = Microsoft.Office.Interop.Excel

Imports System
Imports System.ComponentModel

Imports Act.Framework.CustomEntities.CustomSubEntityManager
Imports Act.Framework.CustomEntities.CustomEntityCollection
Imports Act.Framework.CustomEntities.CustomEntityDescriptor

Imports Act.Framework.MutableEntities
Imports Act.Framework.Opportunities
Imports Act.Framework.Database

Imports Act.UI.Windows

Imports Act.Framework
Imports Act.Shared.Collections
Imports Act.Framework.CustomEntities

Imports Gallanex.Common.Classes
Imports Gallanex.Common
Imports Gallanex.Common.Classes.CustomSubEntity
Imports Gallanex.Common.Utilities

#End Region

Partial Public Class frmImporter
    Inherits System.Windows.Forms.Form

#Region " bgwOpportunity - BackgroundWorker"

    '*************************************************************************************************
    '*************************************************************************************************
    '*************************************************************************************************
    '*************************************************************************************************
    '*************************************************************************************************
    '*************************************************************************************************
    Private Sub bgwOpportunity_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwOpportunity.DoWork

        ' The whole import runs inside one Try, so any exception not caught by an inner Try stops
        ' processing of all remaining rows.
        Try
            Dim dsImport As New DataSet
            Dim dsMappings As New DataSet
            Dim bgNext As New BackgroundArgs
            ' e.Argument must be the BackgroundArgs passed to RunWorkerAsync. Anything else fails
            ' the conversion, and the outer Catch ends the import and passes the error on.
            bgNext = e.Argument

            ' Only the first table of each DataSet is read. In the mappings table, column 0 is the
            ' Excel column name, column 1 is the target table name, column 2 is the target field
            ' and column 3 is the key-field flag.
            dsImport = bgNext.ImportedData

            dsMappings = bgNext.Mappings
            ' FieldsEntity lists the opportunity key fields and SubEntityFields lists the
            ' custom-record key fields. Their positions are used as indexes into the per-row value
            ' lists built below.
            Dim FieldsEntity As ArrayList = bgNext.EntityFields
            Dim SubEntityFields As ArrayList = bgNext.SubEntityFields
            ' A nonzero parent index allows existing opportunities to be overwritten, and a
            ' nonzero child index does the same for existing custom records. When an index is 0,
            ' only newly created records get their fields written.
            Dim intParentIndex As Integer = bgNext.SelectedParentIndex
            Dim intChildIndex As Integer = bgNext.SelectedChildIndex
            ' When set, and the form checkbox is also checked, an existing custom record gains
            ' links to more opportunities instead of having its links replaced.
            Dim bolMultipleEntitiesPerCustomTable As Boolean = bgNext.CustomTableKey

            If LogFile Then Log("++++++++++++++++++++++++++++")
            If LogFile Then Log("Opportunity")
            If LogFile Then Log("++++++++++++++++++++++++++++")
            ' Counts failed field writes and failed links on the custom record. The total is
            ' copied to gIntErrors after the row loop.
            Dim intErrors As Integer = 0
            ' The descriptor is resolved once by table name before the row loop, and every
            ' custom-record lookup and creation below goes through the sub-entity manager built
            ' from it.
            Dim objEntityDescriptor As CustomEntityDescriptor = Nothing
            If objEntityDescriptor Is Nothing Then

                objEntityDescriptor = GetCustomEntityDescriptor(Me.HostFramework, gStrTableName)
            End If
            ' The sub-entity manager is typed to CustomSubEntityGallanex, so entities returned by
            ' lookups and by bs.AddNew are handled as that type.
            Dim entSubManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(objEntityDescriptor)

            If LogFile Then Log("EntityDescriptor: " & objEntityDescriptor.Name.ToString)

            ' The BindingSource wraps the entity list so that bs.AddNew can create new custom
            ' records in the rows below.
            Dim bs As New BindingSource
            Dim List As CustomEntityList(Of CustomSubEntityGallanex) = GetEntityList(entSubManager, Nothing, Nothing)
            bs.DataSource = List
            ' d records the start of the row loop, i records the start of each row and m records
            ' the end of each row.
            d = Now
            ''DONE: Add new Opportunity Information

            Dim IntProgress As Integer = 0
            If LogFile Then Log("============================DataRow For")
            ' Rows are handled one at a time in table order. Each row can create or update at most
            ' one opportunity and one custom record.
            For Each row As DataRow In dsImport.Tables(0).Rows
                IntProgress += 1
                ' The value reported is the 1-based count of rows reached, not a percentage. The
                ' third row reports 3.
                bgwOpportunity.ReportProgress(IntProgress)
                ' Cancellation is checked after progress is reported, so the row just counted is
                ' skipped. Cancelling still reaches the code after the loop, so gIntErrors still
                ' receives the count so far.
                If bgwOpportunity.CancellationPending Then
                    e.Cancel = True
                    Exit For
                End If
                ' i is the per-row start time that m is subtracted from at the end of the row.
                i = Now

                Dim objOpportunity As Opportunity = Nothing

                'Find the associated entity to attach the Opportunti to.
                Dim entityImportValuesLabels As New ArrayList
                ' Key values for the custom record go into this list, in mapping-row order. Key
                ' values for the opportunity go into entityImportValuesLabels.
                Dim entityImportValuesLabelsCriteria As New ArrayList
                ' Mapping rows with a null key flag are ignored here. Flagged rows add one entry
                ' each, even when the cell is empty, so positions stay aligned with the key-field
                ' lists. For example, if the second flagged opportunity mapping has an empty cell,
                ' entry 1 is an empty string.
                For Each rowL As DataRow In dsMappings.Tables(0).Rows
                    If rowL.Item(3) IsNot DBNull.Value Then
                        ' The table-name match ignores case, so "OPPORTUNITY" and "opportunity"
                        ' both count as opportunity mappings. Any other table name counts as a
                        ' custom-record mapping.
                        If rowL.Item(1).ToString.ToUpper = ("Opportunity").ToUpper Then
                            If rowL.Item(3) = True Then
                                ' The cell is found by the column name stored in mapping column 0.
                                ' A mapping naming a column missing from the import throws, and
                                ' the outer Catch then ends the import.
                                If Not row.Item(rowL.Item(0)) Is DBNull.Value Then
                                    entityImportValuesLabels.Add(row(rowL.Item(0).ToString).ToString)
                                Else
                                    entityImportValuesLabels.Add(String.Empty)
                                End If
                            End If
                        Else
                            If rowL.Item(3) = True Then
                                If Not row.Item(rowL.Item(0)) Is DBNull.Value Then
                                    entityImportValuesLabelsCriteria.Add(row(rowL.Item(0).ToString).ToString)
                                Else
                                    entityImportValuesLabelsCriteria.Add(String.Empty)
                                End If
                            End If
                        End If

                    End If
                Next

                ' With OPPORTUNITYID among the key fields, the opportunity is fetched directly by
                ' its Guid. An empty ID cell creates a new opportunity. A malformed one makes New
                ' Guid throw, and since only the outer Try covers this, the whole import stops.
                If FieldsEntity.Contains("OPPORTUNITYID") Then
                    ' The ID is taken from the label list at the same position that OPPORTUNITYID
                    ' holds in FieldsEntity. This relies on both being built from flagged mapping
                    ' rows in the same order.
                    Dim id As String = ""
                    id = entityImportValuesLabels.Item(FieldsEntity.IndexOf("OPPORTUNITYID"))

                    ' If no opportunity has the given Guid, objOpportunity stays Nothing and a new
                    ' opportunity is created below.
                    If id.Trim <> "" Then
                        Dim oppsByID As OpportunityList = HostFramework.Opportunities.GetOpportunitiesByID(Nothing, New Guid() {New Guid(id.ToString)})
                        If oppsByID IsNot Nothing AndAlso oppsByID.Count > 0 Then objOpportunity = oppsByID.Item(0)
                    End If
                Else

                    ' Without an ID field, matching is left to GetOpportunitybyCriteria, which
                    ' uses the key field names and the values at the same positions.
                    objOpportunity = GetOpportunitybyCriteria(FieldsEntity, entityImportValuesLabels)
                End If
                Dim blOpportunityAdded As Boolean = False
                ' A row that matched no opportunity always gets a new one, and blOpportunityAdded
                ' then forces its fields to be written even when the parent index is 0.
                If objOpportunity Is Nothing Then
                    objOpportunity = HostFramework.Opportunities.CreateOpportunity
                    blOpportunityAdded = True
                    If LogFile Then Log("Opportunity Added")
                End If

                'DONE: Add new Opportunity Info || FETCHES FROM MAPPINGS XML
                If intParentIndex <> 0 Or blOpportunityAdded Then
                    ' The field loop runs only when the opportunity is new or the parent index
                    ' allows existing opportunities to be overwritten. Otherwise, a matched
                    ' opportunity is left unchanged and is not saved.
                    If LogFile Then Log("============================Opportunity For")
                    Dim objfieldDescriptor As MutableEntityFieldDescriptor = Nothing
                    ' Unlike the key scan above, this loop reads the mapping columns by header
                    ' name ("Table Name", "Table Fields", "Excel Fields"). Mapping rows with no
                    ' target field are skipped.
                    For Each rowList As DataRow In dsMappings.Tables(0).Rows
                        ' Each field write has its own Try. A failed write is only logged, is not
                        ' counted in intErrors, and does not stop the other fields of the row.
                        If rowList.Item("Table Name").ToString.ToUpper = "Opportunity".ToUpper And rowList.Item("Table Fields").ToString <> String.Empty Then
                            Try
                                objfieldDescriptor = Nothing
                                ' The field descriptor is looked up by the mapped field text
                                ' through the opportunity helper in the Classes namespace.
                                objfieldDescriptor = Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, rowList.Item("Table Fields").ToString)
                                If Not objfieldDescriptor Is Nothing Then
                                    ' Read-only fields and empty cells are skipped here. The one
                                    ' exception is an empty cell for OPPORTUNITY_NAME, which the
                                    ' ElseIf below handles.
                                    If objfieldDescriptor.IsReadOnly = False _
                                        And row(rowList.Item("Excel Fields")).ToString <> "" Then

                                        ' The target field type decides the conversion: type 9
                                        ' becomes a Decimal, type 7 becomes an Int32, type 0 is
                                        ' read as a boolean, and every other type is written as
                                        ' the cell's text.
                                        Select Case objfieldDescriptor.ACTFieldType
                                            ' Convert.ToDecimal throws on text that is not a
                                            ' number. The inner Catch then logs the failure and
                                            ' the field is left unchanged.
                                            Case CType(9, FieldDataType)
                                                objfieldDescriptor.SetValue(objOpportunity, Convert.ToDecimal(row(rowList.Item("Excel Fields"))))
                                            Case CType(7, FieldDataType)
                                                objfieldDescriptor.SetValue(objOpportunity, Convert.ToInt32(row(rowList.Item("Excel Fields"))))
                                            ' Only TRUE, YES and 1 (case-insensitive) set True,
                                            ' and only FALSE, NO and 0 set False. Any other text,
                                            ' such as "Y", leaves the field unchanged.
                                            Case CType(0, FieldDataType)
                                                If row(rowList.Item("Excel Fields")).ToString.ToUpper = "TRUE" Then
                                                    objfieldDescriptor.SetValue(objOpportunity, True)
                                                ElseIf row(rowList.Item("Excel Fields")).ToString.ToUpper = "YES" Then
                                                    objfieldDescriptor.SetValue(objOpportunity, True)
                                                ElseIf row(rowList.Item("Excel Fields")).ToString.ToUpper = "1" Then
                                                    objfieldDescriptor.SetValue(objOpportunity, True)
                                                ElseIf row(rowList.Item("Excel Fields")).ToString.ToUpper = "FALSE" Then
                                                    objfieldDescriptor.SetValue(objOpportunity, False)
                                                ElseIf row(rowList.Item("Excel Fields")).ToString.ToUpper = "NO" Then
                                                    objfieldDescriptor.SetValue(objOpportunity, False)
                                                ElseIf row(rowList.Item("Excel Fields")).ToString.ToUpper = "0" Then
                                                    objfieldDescriptor.SetValue(objOpportunity, False)
                                                Else

                                                End If
                                            ' Every other field type receives the cell as text, so
                                            ' it is up to the host field to accept that string.
                                            Case Else
                                                objfieldDescriptor.SetValue(objOpportunity, row(rowList.Item("Excel Fields")).ToString)
                                        End Select
                                        If LogFile Then Log("AddOpportunity field: " & objfieldDescriptor.ToString & " value: " & row(rowList.Item("Excel Fields")).ToString)
                                    ElseIf (objfieldDescriptor.Alias = "OPPORTUNITY_NAME" And row(rowList.Item("Excel Fields")).ToString = "") Then
                                        ' An empty cell in the OPPORTUNITY_NAME mapping does not
                                        ' leave the name blank but writes this fixed text.
                                        objfieldDescriptor.SetValue(objOpportunity, "Imported no opportunity name")
                                    End If
                                Else
                                    ' A mapped field name that resolves to no descriptor is
                                    ' reported with the current error count as a prefix. The count
                                    ' itself is not incremented.
                                    TrackError(intErrors.ToString & ". Field  descriptor is empty: " & rowList.Item("Table Fields").ToString, False)
                                End If

                            Catch ex As Exception
                                ' The mapping row's exception is written to the log only and is
                                ' not shown through TrackError.
                                If LogFile Then Log("--------------ERROR----------------------------------------------------")
                                If LogFile Then Log(ex.Message)
                                If LogFile Then Log(ex.StackTrace)
                                If LogFile Then Log("-----------------------------------------------------------------------")
                            End Try
                        End If
                    Next
                    If LogFile Then Log("============================Opportunity For End")
                    ' The opportunity is saved before the custom record is handled, so the record
                    ' links below refer to a stored opportunity.
                    objOpportunity.Update()
                    If LogFile Then Log("Opportunity Updated")
                End If
                'End DONE: Add new Opportunity Info

                '*************************************************************************
                '*************************************************************************

                'DONE: Add new Entity / Change Entity

                If LogFile Then Log("============================ImportRow For")
                ' The custom record is found by Guid when the table's ID field is a key. Otherwise
                ' it is found by the remaining key values.
                Dim objEntity As CustomSubEntityGallanex = Nothing

                ' The ID field name is gStrTableName followed by "ID". For a table named Project,
                ' that is "ProjectID".
                If SubEntityFields.Contains(gStrTableName & "ID") Then
                    ' The Guid is read from the criteria list at the position of the ID field in
                    ' SubEntityFields. An empty or malformed value throws here, and the outer
                    ' Catch then ends the import.
                    Dim GuIDEntity As New Guid(entityImportValuesLabelsCriteria.Item(SubEntityFields.IndexOf(gStrTableName & "ID")).ToString)
                    objEntity = GetCustomSubEntityByGuid(GuIDEntity, entSubManager)
                Else
                    ' GetEntitybyCriteria matches on the key field names and the values at the
                    ' same positions in the criteria list.
                    objEntity = GetEntitybyCriteria(SubEntityFields, entityImportValuesLabelsCriteria, entSubManager)
                End If
                Dim blEntityAdded As Boolean = False
                ' A row that matched no custom record gets a new one from the BindingSource, and
                ' blEntityAdded forces its fields to be written below.
                If objEntity Is Nothing Then
                    ' The new record is linked only to this row's opportunity. It is not saved
                    ' here but by the Update call after its field loop.
                    objEntity = bs.AddNew
                    blEntityAdded = True
                    If LogFile Then Log("Entity Added")
                    objEntity.SetOpportunities(HostFramework.Opportunities.GetOpportunityAsOpportunityList(objOpportunity))
                Else
                    ' Adding the opportunity to the record's existing links needs both the
                    ' BackgroundArgs flag and the form checkbox. With either one off, the links
                    ' are replaced by this row's opportunity alone.
                    If bolMultipleEntitiesPerCustomTable = True _
                    And Me.cbxAttachMultipleEntitiesToCustomTable.Checked = True Then
                        ' Any failure while appending links is tracked and counted, and the row
                        ' continues.
                        Try
                            ' The current links are read so the new opportunity can be appended
                            ' rather than replacing them.
                            Dim oppList As OpportunityList = objEntity.GetOpportunities(Nothing)
                            If oppList Is Nothing = False Then
                                Dim strOpportunities() As Guid
                                ' ReDim takes an upper bound, so it creates Count + 1 slots. With
                                ' 2 linked opportunities, slots 0 and 1 hold their IDs and slot 2
                                ' receives the new one.
                                ReDim strOpportunities(oppList.Count)

                                For i As Integer = 0 To oppList.Count - 1
                                    strOpportunities(i) = oppList.Item(i).ID
                                Next
                                strOpportunities(oppList.Count) = objOpportunity.ID
                                ' The full Guid array is turned back into an opportunity list, and
                                ' the record is saved straight away in this branch.
                                objEntity.SetOpportunities(Classes.Opportunities.GetOpportunityListByGuids(HostFramework, strOpportunities))
                                objEntity.Update()
                            Else
                                objEntity.SetOpportunities(HostFramework.Opportunities.GetOpportunityAsOpportunityList(objOpportunity))
                                objEntity.Update()
                            End If

                        Catch ex As Exception
                            Dim StrList As String = ""
                            ' A failure while appending links is counted and tracked, but the row
                            ' still goes on to the field loop below.
                            intErrors = intErrors + 1
                            TrackError(intErrors.ToString & ". Error: opportunities not attached: " & ex.Message & "Opportunity: " & objOpportunity.ID.ToString, False)
                        End Try
                    Else
                        ' Replacing the links is not saved here. It is saved by the entity Update
                        ' after the field loop, which runs only when the child index is nonzero or
                        ' the record is new.
                        objEntity.SetOpportunities(HostFramework.Opportunities.GetOpportunityAsOpportunityList(objOpportunity))
                    End If

                End If
                'END DONE: Add new Entity 

                If intChildIndex <> 0 Or blEntityAdded Then
                    ' Custom-record fields are written only for new records, or for existing ones
                    ' when the child index is nonzero. Otherwise the record's links may change but
                    ' its fields stay as they were.
                    For Each row5 As DataRow In dsMappings.Tables(0).Rows
                        ' Every mapping row whose table is not Opportunity and whose target field
                        ' (column 2) is filled is applied. Unlike the key scan, the key flag is
                        ' not considered here.
                        If row5(1).ToString.ToUpper <> ("Opportunity").ToUpper And row5(2).ToString <> "" Then
                            'Make All Contact Changes
                            Dim strFieldName As String = Nothing
                            strFieldName = row5(2).ToString
                            Dim strImportField As String = Nothing
                            strImportField = row5(0).ToString

                            If LogFile Then Log("strFieldName: " & strFieldName & "  strImportField: " & strImportField)
                            If LogFile Then Log("============================ImportColumn For")
                            ' The import column is found by comparing its Caption to the mapped
                            ' Excel column name. The match is exact, so the case must match too.
                            For intWhichColumn As Integer = 0 To dsImport.Tables(0).Columns.Count - 1
                                ' Once the column is found, the branch below does its work and
                                ' Exit For ends the column search. If no column matches, the
                                ' mapping is silently skipped.
                                If dsImport.Tables(0).Columns.Item(intWhichColumn).Caption.ToString = strImportField Then

                                    ' This descriptor, found by any name, only decides the field
                                    ' type. The values below are written through a separate
                                    ' descriptor found by alias.
                                    Dim EntFieldDescriptor As CustomEntityFieldDescriptor = GetFieldDescriptorByANYString(strFieldName, entSubManager)

                                    'Where would you put record manager in an entity row? user interface shotgun... wtf...
                                    If strFieldName = "Record Manager" Then
                                        ' "Record Manager" is not a field of the record, so the
                                        ' cell text is looked up as a user name. If no user
                                        ' matches, the error is tracked without raising the count.
                                        Dim strUser As String = Nothing
                                        strUser = row(intWhichColumn).ToString
                                        If HostFramework.Users.GetUser(strUser) Is Nothing = False Then
                                            objEntity.SetRecordManager(HostFramework.Users.GetUser(strUser))

                                        Else
                                            TrackError("Record manager not changed to: value: " & strUser, False)
                                        End If
                                    Else
                                        ' If the field name resolves to no descriptor, the mapping
                                        ' is skipped without any error.
                                        If Not EntFieldDescriptor Is Nothing Then
                                            ' Each type branch has its own Try. A failed
                                            ' conversion or write raises intErrors, tracks the
                                            ' field, value and opportunity ID, and moves on to the
                                            ' next mapping.
                                            Select Case EntFieldDescriptor.ACTFieldType
                                                Case CType(1, FieldDataType), CType(3, FieldDataType), CType(4, FieldDataType), CType(5, FieldDataType),
                                                        CType(6, FieldDataType), CType(16, FieldDataType), CType(17, FieldDataType)
                                                    ' Field types 1, 3, 4, 5, 6, 16 and 17 all receive
                                                    ' the cell text unchanged.
                                                    Try
                                                        If IsDBNull(row.Item(intWhichColumn)) = False Then
                                                            Dim strChar As String = Nothing
                                                            strChar = row.Item(intWhichColumn).ToString
                                                            ' Cells that are blank after trimming leave the
                                                            ' field as it is. A non-blank cell is written
                                                            ' untrimmed, so " abc " is stored with its spaces.
                                                            If strChar.Trim <> Nothing And strChar.Trim <> "" Then
                                                                ' The value is written through the alias lookup. If
                                                                ' that lookup returns Nothing, calling SetValue
                                                                ' throws and the Catch counts the error.
                                                                Dim intValue As CustomEntityFieldDescriptor = GetFieldDescriptorByAlias(strFieldName, entSubManager)
                                                                intValue.SetValue(objEntity, strChar)
                                                                If LogFile Then Log("Char: " & strChar)
                                                            Else
                                                                'Do Not Update Value
                                                            End If

                                                        End If
                                                    Catch ex As Exception
                                                        intErrors = intErrors + 1
                                                        TrackError(intErrors.ToString & ". Error: field not added: " & strFieldName & " value: " & row.Item(intWhichColumn).ToString & " reason: " & ex.Message & "Opportunitu: " & objOpportunity.ID.ToString, False)
                                                    End Try


                                                ' Type 7 integer handling depends on what the cell
                                                ' holds: a Double, a String or another value.
                                                Case CType(7, FieldDataType)
                                                    Try
                                                        If Not IsDBNull(row(intWhichColumn)) Then
                                                            If IsDBNull(row(intWhichColumn)) = False Then
                                                                ' The text passed through
                                                                ' Utilities.Strings.StripNonNumeric is converted to
                                                                ' Int64 and then stored in an Int32. A result that
                                                                ' is too large, or text Convert cannot parse, throws
                                                                ' and is counted by the Catch.
                                                                Dim intLong As Int32 = 0
                                                                ' For a Double cell, both branches write the value,
                                                                ' so even 0 is stored. A cell holding 42.0 is
                                                                ' written as 42.
                                                                If TypeOf row.Item(intWhichColumn) Is Double Then

                                                                    intLong = Convert.ToInt64(Utilities.Strings.StripNonNumeric(CStr(row.Item(intWhichColumn))))

                                                                    If intLong = 0 Then
                                                                        Dim Value As CustomEntityFieldDescriptor = GetFieldDescriptorByAlias(strFieldName, entSubManager)
                                                                        Value.SetValue(objEntity, intLong)
                                                                        If LogFile Then Log("Number: " & intLong.ToString)
                                                                    ElseIf intLong = 0 Then

                                                                    Else
                                                                        Dim Value As CustomEntityFieldDescriptor = GetFieldDescriptorByAlias(strFieldName, entSubManager)
                                                                        Value.SetValue(objEntity, intLong)

                                                                        If LogFile Then Log("Number: " & intLong.ToString)
                                                                    End If
                                                                ElseIf TypeOf row(intWhichColumn) Is String Then
                                                                    ' For String cells, blank text is skipped, and a
                                                                    ' value that converts to 0 is not written. A cell
                                                                    ' holding "0" leaves the field as it was.
                                                                    If Not ((row(intWhichColumn).Trim) = "") Then
                                                                        intLong = Convert.ToInt64(Utilities.Strings.StripNonNumeric(CStr(row.Item(intWhichColumn))))
                                                                        If Not intLong = 0 Then
                                                                            Dim Value As CustomEntityFieldDescriptor = GetFieldDescriptorByAlias(strFieldName, entSubManager)
                                                                            Value.SetValue(objEntity, intLong)
                                                                            If LogFile Then Log("Number: " & intLong.ToString)
                                                                        End If
                                                                    End If
                                                                ElseIf Not row(intWhichColumn) = 0 Then
                                                                    ' Any other cell type is first compared with 0. A
                                                                    ' zero cell is skipped, and a nonzero cell is
                                                                    ' converted through its string form like the other
                                                                    ' cases.
                                                                    intLong = Convert.ToInt64(Utilities.Strings.StripNonNumeric(CStr(row.Item(intWhichColumn))))
                                                                    If Not intLong = 0 Then
                                                                        Dim Value As CustomEntityFieldDescriptor = GetFieldDescriptorByAlias(strFieldName, entSubManager)
                                                                        Value.SetValue(objEntity, intLong)
                                                                        If LogFile Then Log("Number: " & intLong.ToString)
                                                                    End If
                                                                End If
                                                            End If
                                                        End If
                                                    Catch ex As Exception
                                                        intErrors = intErrors + 1
                                                        TrackError(intErrors.ToString & ". Error: field not added: " & strFieldName & " value: " & row.Item(intWhichColumn).ToString & " reason: " & ex.Message & "Opportunitu: " & objOpportunity.ID.ToString, False)
                                                    End Try
                                                ' Types 8 and 9 follow the same cell-type rules as
                                                ' type 7, but convert to Decimal so fractions are
                                                ' kept.
                                                Case CType(8, FieldDataType), CType(9, FieldDataType)
                                                    Try
                                                        If Not IsDBNull(row(intWhichColumn)) Then
                                                            If IsDBNull(row(intWhichColumn)) = False Then
                                                                Dim intLong As Decimal = Nothing
                                                                ' For Double cells, every converted value is
                                                                ' written, including 0. For String cells and other
                                                                ' cell types, a result of 0 is not written.
                                                                If TypeOf row.Item(intWhichColumn) Is Double Then
                                                                    intLong = Convert.ToDecimal(Utilities.Strings.StripNonNumeric(CStr(row.Item(intWhichColumn))))
                                                                    If intLong = 0 Then
                                                                        Dim Value As CustomEntityFieldDescriptor = GetFieldDescriptorByAlias(strFieldName, entSubManager)
                                                                        Value.SetValue(objEntity, intLong)
                                                                        If LogFile Then Log("Number: " & intLong.ToString)
                                                                    ElseIf intLong = 0 Then

                                                                    Else
                                                                        Dim Value As CustomEntityFieldDescriptor = GetFieldDescriptorByAlias(strFieldName, entSubManager)
                                                                        Value.SetValue(objEntity, intLong)
                                                                        If LogFile Then Log("Number: " & intLong.ToString)
                                                                    End If

                                                                ElseIf TypeOf row(intWhichColumn) Is String Then
                                                                    If Not ((row(intWhichColumn).Trim) = "") Then
                                                                        intLong = Convert.ToDecimal(Utilities.Strings.StripNonNumeric(CStr(row.Item(intWhichColumn))))
                                                                        If Not intLong = 0 Then
                                                                            Dim Value As CustomEntityFieldDescriptor = GetFieldDescriptorByAlias(strFieldName, entSubManager)
                                                                            Value.SetValue(objEntity, intLong)
                                                                            If LogFile Then Log("Number: " & intLong.ToString)
                                                                        End If
                                                                    End If
                                                                ElseIf Not row(intWhichColumn) = 0 Then
                                                                    intLong = Convert.ToDecimal(Utilities.Strings.StripNonNumeric(CStr(row.Item(intWhichColumn))))
                                                                    If Not intLong = 0 Then
                                                                        Dim Value As CustomEntityFieldDescriptor = GetFieldDescriptorByAlias(strFieldName, entSubManager)
                                                                        Value.SetValue(objEntity, intLong)
                                                                        If LogFile Then Log("Number: " & intLong.ToString)
                                                                    End If
                                                                End If
                                                            End If
                                                        End If
                                                    Catch ex As Exception
                                                        intErrors = intErrors + 1
                                                        TrackError(intErrors.ToString & ". Error: field not added: " & strFieldName & " value: " & row.Item(intWhichColumn).ToString & " reason: " & ex.Message & "Opportunitu: " & objOpportunity.ID.ToString, False)
                                                    End Try

                                                ' Types 10 and 13 store the full DateTime taken from
                                                ' the cell.
                                                Case CType(10, FieldDataType), CType(13, FieldDataType)
                                                    Try

                                                        If Not IsDBNull(row(intWhichColumn)) Then
                                                            Dim dateValue As DateTime = Nothing
                                                            ' The cell is converted to DateTime when assigned.
                                                            ' Text that is not a date throws here, and the Catch
                                                            ' counts it as a field error.
                                                            dateValue = row.Item(intWhichColumn)
                                                            ' Comparing with Nothing means DateTime.MinValue, so
                                                            ' a cell holding that value is not written.
                                                            If dateValue <> Nothing And IsDate(dateValue) = True Then
                                                                Dim dateNewDate As CustomEntityFieldDescriptor = GetFieldDescriptorByAlias(strFieldName, entSubManager)
                                                                dateNewDate.SetValue(objEntity, dateValue)
                                                                If LogFile Then Log("AnnualEvent/Date: " & dateValue.ToString)
                                                            Else
                                                                'Do Not Update Value
                                                            End If
                                                        End If

                                                    Catch ex As Exception
                                                        intErrors = intErrors + 1
                                                        TrackError(intErrors.ToString & ". Error: field not added: " & strFieldName & " value: " & row.Item(intWhichColumn).ToString & " reason: " & ex.Message & "Opportunitu: " & objOpportunity.ID.ToString, False)
                                                    End Try
                                                ' Type 12 follows the same date rules as types 10
                                                ' and 13 and writes the full DateTime value.
                                                Case CType(12, FieldDataType)
                                                    Try
                                                        If Not IsDBNull(row(intWhichColumn)) Then
                                                            Dim dateValue As DateTime = Nothing
                                                            dateValue = row.Item(intWhichColumn)
                                                            If dateValue <> Nothing And IsDate(dateValue) = True Then
                                                                Dim date1 As CustomEntityFieldDescriptor = GetFieldDescriptorByAlias(strFieldName, entSubManager)
                                                                date1.SetValue(objEntity, dateValue)

                                                                If LogFile Then Log("DateTime: " & dateValue.ToString)
                                                            Else
                                                            End If
                                                        End If
                                                    Catch ex As Exception
                                                        intErrors = intErrors + 1
                                                        TrackError(intErrors.ToString & ". Error: field not added: " & strFieldName & " value: " & row.Item(intWhichColumn).ToString & " reason: " & ex.Message & "Opportunitu: " & objOpportunity.ID.ToString, False)
                                                    End Try
                                                ' Type 11 converts the cell to a DateTime like the
                                                ' date types, but keeps only the time of day.
                                                Case CType(11, FieldDataType)
                                                    Try
                                                        If Not IsDBNull(row(intWhichColumn)) Then
                                                            Dim dateValue As DateTime = Nothing
                                                            dateValue = row.Item(intWhichColumn)
                                                            If dateValue <> Nothing And IsDate(dateValue) = True Then
                                                                Dim datetime2 As CustomEntityFieldDescriptor = GetFieldDescriptorByAlias(strFieldName, entSubManager)
                                                                ' Only TimeOfDay is stored, so a cell holding a date
                                                                ' at 14:30 writes 14:30:00 and drops the date part.
                                                                datetime2.SetValue(objEntity, (dateValue.TimeOfDay))


                                                                If LogFile Then Log("Time: " & dateValue.ToString)
                                                            Else
                                                            End If
                                                        End If
                                                    Catch ex As Exception
                                                        intErrors = intErrors + 1
                                                        TrackError(intErrors.ToString & ". Error: field not added: " & strFieldName & " value: " & row.Item(intWhichColumn).ToString & " reason: " & ex.Message & "Opportunitu: " & objOpportunity.ID.ToString, False)
                                                    End Try
                                                ' Type 0 reads the trimmed cell text as a yes/no
                                                ' value.
                                                Case CType(0, FieldDataType)
                                                    Try
                                                        If Not IsDBNull(row(intWhichColumn)) Then
                                                            Dim dateValue As String = Nothing
                                                            ' Trimming first means " yes " is treated the same
                                                            ' as "yes".
                                                            dateValue = Trim(row.Item(intWhichColumn).ToString)
                                                            Dim blYes As Boolean = False
                                                            ' T, TRUE, Y, YES and 1 set True, and F, FALSE, N,
                                                            ' NO and 0 set False, all case-insensitive. This
                                                            ' accepts more words than the opportunity boolean
                                                            ' mapping above, and any other text leaves the field
                                                            ' unchanged.
                                                            If dateValue.ToUpper = "T" Or dateValue.ToUpper = "TRUE" _
                                                            Or dateValue.ToUpper = "Y" Or dateValue.ToUpper = "YES" _
                                                            Or dateValue = "1" Then
                                                                blYes = True
                                                                Dim datetime2 As CustomEntityFieldDescriptor = GetFieldDescriptorByAlias(strFieldName, entSubManager)
                                                                datetime2.SetValue(objEntity, blYes)
                                                                If LogFile Then Log("YesNo: " & blYes.ToString)
                                                            ElseIf dateValue.ToUpper = "F" Or dateValue.ToUpper = "FALSE" _
                                                           Or dateValue.ToUpper = "N" Or dateValue.ToUpper = "NO" _
                                                           Or dateValue = "0" Then
                                                                blYes = False
                                                                Dim datetime2 As CustomEntityFieldDescriptor = GetFieldDescriptorByAlias(strFieldName, entSubManager)
                                                                datetime2.SetValue(objEntity, blYes)
                                                                If LogFile Then Log("YesNo: " & blYes.ToString)
                                                            Else
                                                            End If
                                                        End If
                                                    Catch ex As Exception
                                                        intErrors = intErrors + 1
                                                        TrackError(intErrors.ToString & ". Error: field not added: " & strFieldName & " value: " & row.Item(intWhichColumn).ToString & " reason: " & ex.Message & "Opportunitu: " & objOpportunity.ID.ToString, False)
                                                    End Try
                                                ' Type 14 fields are matched but nothing is written
                                                ' to them.
                                                Case CType(14, FieldDataType)
                                            End Select
                                        End If
                                    End If
                                    ' Only the first column whose caption matches is used, even if
                                    ' later columns have the same caption.
                                    Exit For
                                End If
                            Next

                            If LogFile Then Log("============================ImportColumn For End")
                        End If
                    Next

                    If LogFile Then Log("============================ImportRow For End")
                    ' The custom record is saved once, after all its mapped fields are written. A
                    ' failed save is tracked with the current count but does not raise it.
                    Try

                        ' New records and their opportunity links are stored only by this call.
                        objEntity.Update()

                    Catch ex As Exception
                        TrackError(intErrors.ToString & ". Error: " & ex.Message, False)
                    End Try

                End If


                ' m marks the end of the row. Subtracting i gives how long this row took.
                m = Now
                Dim result As TimeSpan = m.Subtract(i)

            Next
            If LogFile Then Log("============================Opportunity For End")
            ' The count reaches gIntErrors only when the loop ends, either normally or through
            ' cancellation. An exception from the outer Try skips this line.
            gIntErrors = intErrors

        Catch ex As Exception
            ' After logging, Throw rethrows the exception unchanged, so the BackgroundWorker
            ' reports it through RunWorkerCompleted.
            If LogFile Then Log("--------------ERROR----------------------------------------------------")
            If LogFile Then Log(ex.Message)
            If LogFile Then Log(ex.StackTrace)
            If LogFile Then Log("-----------------------------------------------------------------------")
            Throw
        End Try
    End Sub

#End Region

End Class
