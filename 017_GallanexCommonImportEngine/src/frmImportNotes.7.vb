' Imports spreadsheet rows from a DataSet into custom sub-entities of the table named by
' gStrTableName, attaching each one to a group that is found or created from a mapped lookup
' field. The mappings DataSet pairs each spreadsheet column with a target table name and field.
' Mappings whose table name is "Group" drive the group lookup and fill a newly created group; all
' other mappings set fields on the sub-entity, converting each value by the field's data type.
' While it runs, the routine locks the wizard and mapping controls, updates ProgressBar1 and
' lblProgress, and pumps the message loop after each row so the form-level CancelImport flag can
' be raised mid-run. Field and row failures are counted and reported through TrackError, and log
' lines are written only when LogFile is set.
#Region " Imports... "

Imports Act.Framework.Groups
Imports Act.Framework.MutableEntities
Imports Act.Framework.Lookups
Imports Act.Shared.Collections
Imports Gallanex.Common.Utilities
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.Framework.Database
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Data
Imports DevComponents.DotNetBar
Imports System.Data.SqlClient
Imports Microsoft.Office.Interop

#End Region

Partial Public Class frmImportNotes
    Inherits System.Windows.Forms.Form

#Region " Members Declaration "

#End Region

#Region " Property Declaration "

#End Region

#Region " Methods "

    ''' <summary>
    ''' Imports each spreadsheet row as a new sub-entity linked to a group. Returns the number of
    ''' fields that failed to convert or set plus rows that failed to save, 0 when no group lookup field is mapped, and 1 on an
    ''' unexpected error, which looks the same as one failed field.
    ''' </summary>
    Private Function ImportGroupData(ByVal dsImportedData As DataSet, ByVal dsMappings As DataSet) As Integer

        Try

            'if nothing goes wrong return 0, else return the errors 
            wizMap.FinishButtonEnabled = eWizardButtonState.False
            ' Navigation and mapping edits are locked because the DoEvents calls below let the
            ' form handle clicks while rows are still being written.
            wizMap.BackButtonEnabled = eWizardButtonState.False
            wizMap.NextButtonEnabled = eWizardButtonState.False
            btnResetMapping.Enabled = False
            btnImportMapping.Enabled = False
            btnSaveMapping.Enabled = False
            DataGridView1.Enabled = False

            If LogFile Then Log("++++++++++++++++++++++++++++")
            If LogFile Then Log("Group")
            If LogFile Then Log("++++++++++++++++++++++++++++")

            'number of errors during import process
            Dim intError As Integer = 0

            'get fist row as column header
            Dim EntityDescriptor As CustomEntityDescriptor = Nothing
            ' The descriptor names the custom table being filled. The manager on the next line is
            ' built from it, and every sub-entity field lookup below searches that manager.
            If EntityDescriptor Is Nothing Then EntityDescriptor = Gallanex.Common.Classes.CustomSubEntity.GetCustomEntityDescriptor(gHostApplication.ActFramework, gStrTableName)
            Dim cSubentityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = Me.gHostApplication.ActFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(EntityDescriptor)
            If LogFile Then Log("EntityDescriptor: " & EntityDescriptor.Name.ToString)

            ' New sub-entities come from a BindingSource over the manager's entity list, so each
            ' AddNew at the top of the row loop yields one fresh instance to fill and then save.
            Dim src As New System.Windows.Forms.BindingSource
            Dim CustomSubentityList As CustomEntityList(Of CustomSubEntityGallanex) = Gallanex.Common.Classes.CustomSubEntity.GetEntityList(cSubentityManager, Nothing, Nothing)
            src.DataSource = CustomSubentityList


            ' Maximum is the row count. The DoEvents call repaints the bar and label before the
            ' first row is processed.
            ProgressBar1.Maximum = dsImportedData.Tables(0).Rows.Count
            ProgressBar1.Value = 0
            ProgressBar1.Visible = True
            lblProgress.Visible = True
            lblProgress.Text = "Importing " & dsImportedData.Tables(0).Rows.Count.ToString("N0") & " records."
            ProgressBar1.Invalidate()
            System.Windows.Forms.Application.DoEvents()

            'add each data line item 
            If LogFile Then Log("============================DataRow For")
            ' Each spreadsheet row takes one pass: check for cancellation, find or create the
            ' group, copy the mapped fields, then save. Each row yields at most one sub-entity.
            For Each DR1 As DataRow In dsImportedData.Tables(0).Rows()

                ' CancelImport is a form-level flag. The DoEvents calls in this loop are where UI
                ' handlers on this thread get a chance to set it.
                If Me.CancelImport = True Then
                    'ask them if the really want to cancel the import
                    If System.Windows.Forms.MessageBox.Show("Are you sure you want to stop the import?", "Import", Windows.Forms.MessageBoxButtons.YesNo, Windows.Forms.MessageBoxIcon.Question, Windows.Forms.MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                        ' Leaving the loop keeps every row already saved. The method then hides
                        ' the progress controls and returns the running error count.
                        Exit For
                    Else
                        ' Declining clears the flag so the next row does not ask again, and this
                        ' row carries on as normal.
                        Me.CancelImport = False
                    End If
                End If

                ' PerformStep advances by the bar's Step, and the label reads Value back, so the
                ' count shown follows Step rather than the row index.
                ProgressBar1.PerformStep()
                ProgressBar1.Invalidate()
                lblProgress.Text = "Importing " & ProgressBar1.Value.ToString("N0") & " of " & dsImportedData.Tables(0).Rows.Count.ToString("N0") & " records."
                System.Windows.Forms.Application.DoEvents()

                ' The instance is created before its group is known. It is persisted only by the
                ' Update at the end of the row.
                Dim newSubEntity As CustomSubEntityGallanex = _
                CType(src.AddNew, CustomSubEntityGallanex)

                'get the lookup value and the lookup field
                Dim strLookupValue As String = Nothing
                Dim LookupFieldName As String = Nothing
                ' Only the first mapping whose table name is "Group" supplies the lookup, and
                ' column 0 of that mapping row names the spreadsheet column to read. Any later
                ' "Group" mappings only fill fields on a newly created group.
                Try
                    For Each drMapping As DataRow In dsMappings.Tables(0).Rows
                        Dim strTableNames As String = drMapping.Item("Table Name").ToString
                        If drMapping.Item("Table Name").ToString = "Group" Then
                            strLookupValue = DR1.Item(drMapping.Item(0).ToString()).ToString()
                            LookupFieldName = drMapping.Item("Table Fields").ToString
                            Exit For
                        End If
                    Next
                Catch ex As Exception
                    ' A failure here, such as a mapped column that is absent from the spreadsheet,
                    ' happens before LookupFieldName is assigned. That leaves the field name
                    ' unset, so the check below stops the import.
                    If LogFile Then Log("--------------ERROR----------------------------------------------------")
                    If LogFile Then Log(ex.Message)
                    If LogFile Then Log(ex.StackTrace)
                    If LogFile Then Log("-----------------------------------------------------------------------")
                    strLookupValue = ""
                End Try

                ' All blank lookup cells share one fixed group name. For example, three rows with
                ' an empty lookup cell all attach to a single group named "Gallanex Import
                ' Blanks", which is created on the first of those rows.
                If strLookupValue = "" Then strLookupValue = "Gallanex Import Blanks"


                'If the fields are blank
                If LookupFieldName = "" Then
                    ' In VB a Nothing string equals "", so this fires both when no mapping has
                    ' table name "Group" and when the lookup read failed. The mapping set is the
                    ' same for every row, so it normally fires on the first row. The flag is left
                    ' True and 0 is returned, which is the same value a clean import returns.
                    CancelImport = True
                    System.Windows.Forms.MessageBox.Show("You must select at least one field from the parent table.", "Import", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information)
                    Return 0
                End If

                If LogFile Then Log("strLookupValue: " & strLookupValue)

                Dim lookupOperator As OperatorEnum = Act.Framework.Lookups.OperatorEnum.EqualTo


                Dim CriteriaColumn As CriteriaColumn
                Dim fieldDescriptor As GroupFieldDescriptor = Nothing
                ' The mapped name is resolved to a group field. Its descriptor feeds
                ' GetCriteriaColumn here and is later used by SetValue when a group has to be
                ' created.
                fieldDescriptor = Gallanex.Common.Classes.Groups.GetGroupFieldDescriptorByANY(LookupFieldName, gHostApplication.ActFramework)
                CriteriaColumn = gHostApplication.ActFramework.Lookups.GetCriteriaColumn(fieldDescriptor)
                ' The lookup uses one criterion: groups whose lookup field is EqualTo
                ' strLookupValue.
                Dim Criteria() As Criteria = {New Criteria(LogicalOperator.And, 0, 0, CriteriaColumn, lookupOperator, strLookupValue)}

                Dim GroupLookup As GroupLookup = gHostApplication.ActFramework.Lookups.LookupGroupsReplace(Criteria)
                Dim GroupList As GroupList = GroupLookup.GetGroups()

                ' With no match, a new group is built whose lookup field holds the lookup value
                ' and whose other "Group" mappings come from this row. With one or more matches,
                ' the first returned group is used, and nothing further distinguishes between
                ' duplicates.
                If GroupList.Count = 0 Then

                    'Add group
                    Dim Group As Group = gHostApplication.ActFramework.Groups.CreateGroup()
                    fieldDescriptor = Nothing
                    ' The descriptor is fetched again with the same name and framework as for the
                    ' lookup above, then given the lookup value.
                    fieldDescriptor = Gallanex.Common.Classes.Groups.GetGroupFieldDescriptorByANY(LookupFieldName, gHostApplication.ActFramework)
                    fieldDescriptor.SetValue(Group, strLookupValue)

                    If LogFile Then Log("============================Group For")
                    For Each drMapping As DataRow In dsMappings.Tables(0).Rows
                        ' The lookup field is skipped here because it was already set from
                        ' strLookupValue, which may be the blanks placeholder rather than the raw
                        ' cell.
                        If drMapping.Item("Table Name").ToString = "Group" And drMapping.Item("Table Fields").ToString <> LookupFieldName Then
                            Try
                                fieldDescriptor = Nothing
                                fieldDescriptor = Gallanex.Common.Classes.Groups.GetGroupFieldDescriptorByANY(drMapping.Item("Table Fields").ToString, gHostApplication.ActFramework)

                                If Not fieldDescriptor Is Nothing Then

                                    ' Values are written as text whatever the group field's type
                                    ' is. A failure goes to the catch below and is only logged; it
                                    ' is not counted in intError.
                                    fieldDescriptor.SetValue(Group, DR1.Item(drMapping.Item("Excel Fields")).ToString())
                                    If LogFile Then Log("AddGroup field: " & fieldDescriptor.ToString() & " value: " & DR1.Item(drMapping.Item("Excel Fields")).ToString())

                                Else
                                    ' A mapped group field that cannot be resolved is written to
                                    ' LogError and skipped, and the group is still created.
                                    LogError.Write(New Exception("Field  descriptor is empty: " & drMapping.Item("Table Fields").ToString), "Import Group Data")
                                End If
                            Catch ex As Exception

                                If LogFile Then Log("--------------ERROR----------------------------------------------------")
                                If LogFile Then Log(ex.Message)
                                If LogFile Then Log(ex.StackTrace)
                                If LogFile Then Log("-----------------------------------------------------------------------")

                            End Try
                        End If
                    Next
                    If LogFile Then Log("============================Group For End")

                    ' The group is saved before the link is made, so it exists even if this row's
                    ' own save later fails. The next row with the same value will then find it
                    ' instead of creating another.
                    Group.Update()
                    If LogFile Then Log("Group Added")

                    ' The sub-entity is linked through a one-item list holding just this group.
                    newSubEntity.SetGroups(gHostApplication.ActFramework.Groups.GetGroupAsGroupList(Group))

                Else
                    newSubEntity.SetGroups(gHostApplication.ActFramework.Groups.GetGroupAsGroupList(GroupList(0)))
                    If LogFile Then Log("Group Found")
                End If


                If LogFile Then Log("============================ImportRow For")
                ' A second pass over the mappings sets one sub-entity field for each non-Group
                ' mapping that has a target field. This loop reads the mapping by position (0 for
                ' the spreadsheet column, 1 for the table name, 2 for the field name), so the
                ' mapping table's column order must match the named columns used above.
                For Each drMapping As DataRow In dsMappings.Tables(0).Rows

                    If drMapping.Item(1).ToString <> "Group" And drMapping.Item(2).ToString <> "" Then

                        Dim strFieldName As String
                        Dim strImportField As String

                        strFieldName = Nothing
                        strFieldName = drMapping.Item(2).ToString 'FieldName 

                        strImportField = Nothing
                        strImportField = drMapping.Item(0).ToString

                        If LogFile Then Log("strFieldName: " & strFieldName & "  strImportField: " & strImportField)

                        If LogFile Then Log("============================ImportColumn For")
                        ' The spreadsheet column is found by a Caption equal to the mapped name,
                        ' and X is then used to read the cell. If no caption matches, the mapping
                        ' is skipped with no error counted.
                        For X As Integer = 0 To dsImportedData.Tables(0).Columns.Count - 1
                            If dsImportedData.Tables(0).Columns(X).Caption.ToString = strImportField Then

                                ' This lookup only decides whether the field exists and what type
                                ' it has. Each SetValue below fetches the descriptor again by
                                ' alias, and if that second lookup returns Nothing the call throws
                                ' and is counted as one failed field. A Nothing result here skips
                                ' the mapping without counting it.
                                Dim sfdImport As CustomEntityFieldDescriptor = _
                                Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByANYString(strFieldName, cSubentityManager)

                                If Not sfdImport Is Nothing Then

                                    ' The field's type decides how the raw cell is converted.
                                    ' MultiReference and any type without a Case get no value and
                                    ' add no error.
                                    Select Case sfdImport.ACTFieldType
                                        Case FieldDataType.String, FieldDataType.CodeLink, FieldDataType.Memo, FieldDataType.Guid, FieldDataType.ExchangeNumber, FieldDataType.Html, FieldDataType.ExchangeType
                                            Try
                                                ' Text-like types take the cell's text unchanged,
                                                ' and a cell that is empty or only whitespace sets
                                                ' nothing. For VB strings, comparing with Nothing is
                                                ' the same test as comparing with "".
                                                If Not IsDBNull(DR1.Item(X)) Then
                                                    Dim strChar As String = Nothing
                                                    strChar = DR1.Item(X).ToString

                                                    If strChar.Trim() <> Nothing And strChar.Trim() <> "" Then
                                                        Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByAlias(strFieldName, cSubentityManager).SetValue(newSubEntity, strChar)
                                                        If LogFile Then Log("Char: " & strChar)
                                                    End If
                                                End If
                                            Catch ex As Exception
                                                intError = intError + 1
                                                TrackError(intError.ToString & ". field not added: " & strFieldName & " value: " & DR1.Item(X).ToString, False)
                                            End Try

                                        Case FieldDataType.Number
                                            Try
                                                If Not IsDBNull(DR1.Item(X)) Then
                                                    Dim intNumber As Integer = 0
                                                    ' Convert.ToInt32 rounds a Double to the nearest
                                                    ' integer, with halves going to even: 2.5 becomes 2
                                                    ' and 3.5 becomes 4. Text such as "12.6" throws and
                                                    ' counts as one error. A value of 0 is not written,
                                                    ' so the field keeps whatever value it starts with.
                                                    intNumber = Convert.ToInt32(DR1.Item(X))

                                                    If intNumber <> 0 Then
                                                        Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByAlias(strFieldName, cSubentityManager).SetValue(newSubEntity, intNumber)
                                                        If LogFile Then Log("Number: " & intNumber.ToString)
                                                    End If
                                                End If
                                            Catch ex As Exception
                                                intError = intError + 1
                                                TrackError(intError.ToString & ". field not added: " & strFieldName & " value: " & DR1.Item(X).ToString, False)
                                            End Try

                                        Case FieldDataType.Decimal, FieldDataType.Currency
                                            Try
                                                If Not IsDBNull(DR1.Item(X)) Then
                                                    Dim decCurrDec As Decimal = 0
                                                    ' Zero is skipped here too, so a 0 amount in the
                                                    ' sheet is never written. Text that is not numeric
                                                    ' throws and adds one to intError.
                                                    decCurrDec = Convert.ToDecimal(DR1.Item(X))

                                                    If decCurrDec <> 0 Then
                                                        Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByAlias(strFieldName, cSubentityManager).SetValue(newSubEntity, decCurrDec)
                                                        If LogFile Then Log("Curr/Dec: " & decCurrDec.ToString)
                                                    End If
                                                End If
                                            Catch ex As Exception
                                                intError = intError + 1
                                                TrackError(intError.ToString & ". field not added: " & strFieldName & " value: " & DR1.Item(X).ToString, False)
                                            End Try

                                        Case FieldDataType.AnnualEvent, FieldDataType.Date
                                            Try
                                                If Not IsDBNull(DR1.Item(X)) Then
                                                    Dim datDate As Date = Nothing
                                                    ' CType accepts a Date cell or text that parses as a
                                                    ' date; anything else throws and is counted. The
                                                    ' Nothing test compares against Date.MinValue, and
                                                    ' IsDate of a Date is true, so in effect only
                                                    ' MinValue is skipped.
                                                    datDate = CType(DR1.Item(X), Date)

                                                    If datDate <> Nothing And IsDate(datDate) Then
                                                        Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByAlias(strFieldName, cSubentityManager).SetValue(newSubEntity, datDate)
                                                        If LogFile Then Log("AnnualEvent/Date: " & datDate.ToString)
                                                    End If
                                                End If
                                            Catch ex As Exception
                                                intError = intError + 1
                                                TrackError(intError.ToString & ". field not added: " & strFieldName & " value: " & DR1.Item(X).ToString, False)
                                            End Try

                                        Case FieldDataType.DateTime

                                            Try
                                                If Not IsDBNull(DR1.Item(X)) Then
                                                    Dim datDate As Date = Nothing
                                                    ' The conversion is the same as in the date case,
                                                    ' and the full date and time are written.
                                                    datDate = CType(DR1.Item(X), Date)

                                                    If datDate <> Nothing And IsDate(datDate) Then
                                                        Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByAlias(strFieldName, cSubentityManager).SetValue(newSubEntity, datDate)
                                                        If LogFile Then Log("Date/Time: " & datDate.ToString)
                                                    End If
                                                End If
                                            Catch ex As Exception
                                                intError = intError + 1
                                                TrackError(intError.ToString & ". field not added: " & strFieldName & " value: " & DR1.Item(X).ToString, False)
                                            End Try

                                        Case FieldDataType.Time

                                            Try
                                                If Not IsDBNull(DR1.Item(X)) Then
                                                    Dim datDate As Date = Nothing
                                                    datDate = CType(DR1.Item(X), Date)

                                                    If datDate <> Nothing And IsDate(datDate) Then
                                                        ' Only the time part is stored. For example, a cell
                                                        ' holding a date at 14:30 writes a TimeSpan of
                                                        ' 14:30:00.
                                                        Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByAlias(strFieldName, cSubentityManager).SetValue(newSubEntity, datDate.TimeOfDay)
                                                        If LogFile Then Log("Time: " & datDate.ToString)
                                                    End If
                                                End If
                                            Catch ex As Exception
                                                intError = intError + 1
                                                TrackError(intError.ToString & ". field not added: " & strFieldName & " value: " & DR1.Item(X).ToString, False)
                                            End Try

                                        Case FieldDataType.YesNo

                                            Try

                                                If Not IsDBNull(DR1.Item(X)) Then

                                                    Dim strTrim As String = Nothing
                                                    strTrim = Trim(DR1.Item(X).ToString)
                                                    Dim yesNo As Boolean = False

                                                    ' Matching ignores case and surrounding spaces: "
                                                    ' yes " and "Y" set True, while "0" and "no" set
                                                    ' False. Any other text, such as "maybe", leaves the
                                                    ' field unset and counts no error.
                                                    If strTrim.ToUpper = "T" Or strTrim.ToUpper = "TRUE" Or strTrim.ToUpper = "Y" Or strTrim.ToUpper = "YES" Or strTrim = "1" Then
                                                        yesNo = True
                                                        Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByAlias(strFieldName, cSubentityManager).SetValue(newSubEntity, yesNo)
                                                        If LogFile Then Log("YesNo: " & yesNo.ToString)

                                                    ElseIf strTrim.ToUpper = "F" Or strTrim.ToUpper = "FALSE" Or strTrim.ToUpper = "N" Or strTrim.ToUpper = "NO" Or strTrim = "0" Then
                                                        yesNo = False
                                                        Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByAlias(strFieldName, cSubentityManager).SetValue(newSubEntity, yesNo)
                                                        If LogFile Then Log("yesNo: " & yesNo.ToString)
                                                    End If

                                                End If
                                            Catch ex As Exception
                                                intError = intError + 1
                                                TrackError(intError.ToString & ". field not added: " & strFieldName & " value: " & DR1.Item(X).ToString, False)
                                            End Try
                                        ' A MultiReference field is matched to its column but
                                        ' receives no value.
                                        Case FieldDataType.MultiReference

                                    End Select
                                End If
                                ' Once the matching column is handled, the column loop ends, so
                                ' only the first column with that caption is read.
                                Exit For
                            End If
                        Next

                        If LogFile Then Log("============================ImportColumn For End")
                    End If
                Next

                If LogFile Then Log("============================ImportRow For End")

                ' A failed save is logged and adds one to the returned count, and that row's
                ' values are lost.
                Try
                    ' Update persists the sub-entity with its group link and every field value set
                    ' above. Individual field failures do not stop the save.
                    newSubEntity.Update()
                Catch ex As Exception
                    If LogFile Then Log("--------------ERROR----------------------------------------------------")
                    If LogFile Then Log(ex.Message)
                    If LogFile Then Log(ex.StackTrace)
                    If LogFile Then Log("-----------------------------------------------------------------------")
                    LogError.Write(ex, "Import Group Data Line")
                    intError = intError + 1
                    TrackError(intError.ToString & ". row not saved: " & ex.Message, False)
                End Try

            Next

            If LogFile Then Log("============================DataRow For End")

            ' The controls are hidden on normal completion and after a confirmed cancel. The early
            ' return and the outer catch leave them as they are.
            ProgressBar1.Visible = False
            lblProgress.Visible = False

            ' The count is per field, plus one per row not saved. A row with three bad cells
            ' adds 3.
            Return intError

        Catch ex As Exception

            ' Errors not caught inside the row loop land here, such as a failure in the group
            ' lookup, in group creation or in resolving a descriptor. Rows saved before the
            ' failure stay saved.
            If LogFile Then Log("--------------ERROR----------------------------------------------------")
            If LogFile Then Log(ex.Message)
            If LogFile Then Log(ex.StackTrace)
            If LogFile Then Log("-----------------------------------------------------------------------")
            LogError.Write(ex, "Import Group Data")

            Return 1

        End Try

    End Function

#End Region

End Class
