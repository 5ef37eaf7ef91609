' Drives the data-import wizard's page events. It validates a page when it is shown and loads the
' chosen source file (XML, XLSX, XLS or CSV) into the shared gDs dataset, which then fills
' DataGridView1. On Finish it copies the grid's mapping rows into a DataSet and splits the rows
' flagged as keys into entity keys and custom-table keys. It then hands them to one of four
' BackgroundWorkers, chosen by the target table. State is shared through gDs, gStrFileName,
' gStrTableName and the worker fields, so the tables page's Next must load gDs before Finish reads
' gDs.Tables(0).
Imports System.ComponentModel
Imports System.Windows.Forms
Imports Gallanex.Common.Utilities
Imports Act.Framework
Imports Gallanex.Common.Data
Imports System.Xml
Imports local = Gallanex.Common.ImportEngine
Imports Globals = Gallanex.Common.Utilities.Globals
Imports Gallanex.Common.Classes
Imports App = Gallanex.Common.Classes.Application
Imports Gallanex.Common.Database
Imports System.Runtime.InteropServices

Partial Public Class frmImporter
    Inherits System.Windows.Forms.Form

    Private timeStamp As DateTime
    Private b, d, g, i, k, m As Date
    Private StartTime, IntermediateStartTime, IntermediateEndTime, BgImportTime, BgImportTimeEnd, BgRowStartTime As Date

    ''' <summary>
    ''' Re-runs the Excel page validation when the page appears. Any exception is written to the
    ''' optional log file between separator lines and then to LogError, so a failure is recorded
    ''' rather than raised out of the event.
    ''' </summary>
    Private Sub wizExcel_AfterPageDisplayed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles wizExcel.AfterPageDisplayed
        Try
            ' This call passes False, while the combo box handlers at the end pass True to the
            ' tables validation; what the flag changes is decided inside the validate methods.
            WizExcel_validate(False)
        Catch ex As Exception
            ' Each of the four log lines checks LogFile on its own; when LogFile is off,
            ' LogError.Write is the one record of the failure.
            If LogFile Then
                Log("--------------ERROR----------------------------------------------------")
            End If
            If LogFile Then
                Log(ex.Message)
            End If
            If LogFile Then
                Log(ex.StackTrace)
            End If
            If LogFile Then
                Log("-----------------------------------------------------------------------")
            End If
            LogError.Write(ex, "wizExcel_AfterPageDisplayed")
        End Try
    End Sub

    ''' <summary>
    ''' Re-runs the tables page validation with False whenever that page is displayed, using the
    ''' same two-level error logging as the Excel page handler.
    ''' </summary>
    Private Sub wizTables_AfterPageDisplayed(ByVal sender As Object, ByVal e As System.EventArgs) Handles wizTables.AfterPageDisplayed
        Try
            WizTables_validate(False)
        Catch ex As Exception
            If LogFile Then
                Log("--------------ERROR----------------------------------------------------")
            End If
            If LogFile Then
                Log(ex.Message)
            End If
            If LogFile Then
                Log(ex.StackTrace)
            End If
            If LogFile Then
                Log("-----------------------------------------------------------------------")
            End If
            LogError.Write(ex, "wizExcel_AfterPageDisplayed")
        End Try
    End Sub

    ''' <summary>
    ''' Loads the source file into gDs once the user leaves the tables page, then refreshes the
    ''' mapping grid from it. XML needs only a custom table choice, while the other formats also
    ''' need a sheet choice.
    ''' </summary>
    Private Sub WizardPage3_NextButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles wizTables.NextButtonClick
        Try
            ' An empty custom table box leaves gStrTableName at its earlier value, and the Finish
            ' handler later uses that value to build the custom table's "ID" key name.
            If Not (cboCustomTableNames.Text = "") Then
                gStrTableName = cboCustomTableNames.Text
            End If

            ' The extension test upper-cases the path first, so "data.Xml" and "DATA.XML" both
            ' take the XML branch, which needs no sheet name.
            If gStrFileName.ToUpper.EndsWith(".XML") Then
                If Not (cboCustomTableNames.Text = "") Then
                    ' gDs is replaced as a whole by the new read, so data from any previously
                    ' loaded file is dropped before the grid is refilled.
                    gDs = getDataFromXML(gStrFileName)
                    FillDataGridView()
                End If
            Else
                ' `And` evaluates both comparisons; both are plain string tests, so nothing extra
                ' runs. The suffixes tested below are distinct (".XLSX" does not end with ".XLS"),
                ' so their order does not change which reader is picked.
                If Not (cboSheetNames.Text = "") And Not (cboCustomTableNames.Text = "") Then
                    If gStrFileName.ToUpper.EndsWith(".XML") Then
                        gDs = getDataFromXML(gStrFileName)

                    ElseIf gStrFileName.ToUpper.EndsWith(".XLSX") Then
                        ' Workbook formats read the named sheet. The CSV branch reads the whole
                        ' file and ignores the sheet name, although the sheet box must still be
                        ' non-empty to reach it.
                        gDs = getDataFromXLSX(gStrFileName, cboSheetNames.Text.ToString)

                    ElseIf gStrFileName.ToUpper.EndsWith(".XLS") Then
                        gDs = getDataFromXLS(gStrFileName, cboSheetNames.Text.ToString)

                    ElseIf gStrFileName.ToUpper.EndsWith(".CSV") Then
                        gDs = getDataFromCSV(gStrFileName)

                    End If

                    ' If the path ends with none of the four suffixes, gDs keeps whatever it held
                    ' before this click and the grid is refilled from that.
                    FillDataGridView()
                End If

            End If

        Catch ex As Exception
            If LogFile Then
                Log("--------------ERROR----------------------------------------------------")
            End If
            If LogFile Then
                Log(ex.Message)
            End If
            If LogFile Then
                Log(ex.StackTrace)
            End If
            If LogFile Then
                Log("-----------------------------------------------------------------------")
            End If
            ' Failures while loading the file are tagged "TableName" when passed to LogError.
            LogError.Write(ex, "TableName")
        End Try
    End Sub

    ''' <summary>
    ''' Signals cancellation to the first busy worker, checking contact, company, group and
    ''' opportunity in that order, so at most one worker is signalled per click. CancelAsync only
    ''' sets CancellationPending, and the worker's DoWork code has to check it and stop.
    ''' </summary>
    Private Sub wizMap_CancelButtonClick() Handles wizMap.CancelButtonClick
        If bgwContact.IsBusy Then
            bgwContact.CancelAsync()
        ElseIf bgwCompany.IsBusy Then
            bgwCompany.CancelAsync()
        ElseIf bgwGroup.IsBusy Then
            bgwGroup.CancelAsync()
        ElseIf bgwOpportunity.IsBusy Then
            bgwOpportunity.CancelAsync()
        End If
    End Sub

    ''' <summary>
    ''' Starts the import. It copies the mapping grid into a DataTable, sorts the rows marked as
    ''' keys into entity and custom-table key lists, insists on at least one entity key, and asks
    ''' before importing without custom keys. It then locks the mapping controls and starts a fresh
    ''' worker for the chosen target table.
    ''' </summary>
    Private Sub WizardPage4_FinishButtonClick() Handles wizMap.FinishButtonClick
        Try
            Dim count As Integer
            Dim tableName As String
            Dim newColumn As DataColumn
            Dim mappingTable As DataTable
            Dim MappingDatas As DataSet
            Dim row As DataRow
            MappingDatas = Nothing
            MappingDatas = New DataSet
            mappingTable = New DataTable()
            ' The mapping table gets one column per grid column, with the same name. New
            ' DataColumns default to String, so the cell values copied below are stored as text.
            For Each column As Windows.Forms.DataGridViewColumn In DataGridView1.Columns
                newColumn = New DataColumn
                newColumn.ColumnName = column.Name.ToString
                mappingTable.Columns.Add(newColumn)
            Next
            ' Copies cells 0 to 3 of each grid row, so the grid must have at least four columns.
            ' The loops read cell 1 as the table name, cell 2 as the field name and cell 3 as the
            ' key flag. An empty cell becomes DBNull in the DataRow, and the loops skip it.
            For Each tmprow As DataGridViewRow In DataGridView1.Rows
                row = mappingTable.NewRow()
                row.Item(0) = tmprow.Cells(0).Value
                row.Item(1) = tmprow.Cells(1).Value
                row.Item(2) = tmprow.Cells(2).Value
                row.Item(3) = tmprow.Cells(3).Value
                mappingTable.Rows.Add(row)
            Next
            MappingDatas.Tables.Add(mappingTable)
            count = 0
            ' SelectedItem must be set; if nothing is selected, ToString throws, and the Catch
            ' below logs the error without starting any import.
            tableName = cboACTTableName.SelectedItem.ToString.ToUpper
            ' A target table name matching none of the four cases starts no worker and shows no
            ' message.
            Select Case tableName
                Case "COMPANY"
                    Dim EntityField As New ArrayList
                    Dim SubentityField As New ArrayList
                    ' Rows whose table column equals "COMPANY", in any letter case, feed the
                    ' entity key list; rows for any other table feed the custom-table key list. A
                    ' row counts only when its key flag is True.
                    For Each dr As DataRow In MappingDatas.Tables(0).Rows
                        If Not (dr.Item(3) Is DBNull.Value) Then
                            If dr.Item(1).ToString.ToUpper = "Company".ToUpper Then
                                ' The stored flag is text, so this comparison relies on Visual
                                ' Basic's late-bound conversion of the cell value to Boolean.
                                If dr.Item(3) = True Then

                                    ' The entity's own ID field goes in as the literal "COMPANYID"
                                    ' instead of a descriptor, so EntityField can hold both
                                    ' strings and field descriptor objects.
                                    If dr.Item(2).ToString.ToUpper = "CompanyID".ToUpper Then
                                        EntityField.Add("COMPANYID")
                                    Else
                                        EntityField.Add(Companies.GetCompanyFieldDescriptorByANY(dr.Item(2), HostFramework))
                                    End If
                                End If
                            Else
                                If dr.Item(3) = True Then

                                    ' Example: with gStrTableName "Orders" and a key field
                                    ' "ordersid", "ORDERSID" matches "ORDERS" + "ID", and the name
                                    ' "OrdersID" is added instead of a descriptor.
                                    If dr.Item(2).ToString.ToUpper = UCase(gStrTableName) + "ID" Then
                                        SubentityField.Add(gStrTableName + "ID")
                                    Else
                                        ' The entity manager is looked up by each row's own table
                                        ' name, so key fields from several custom tables can end
                                        ' up in one list.
                                        SubentityField.Add(CustomSubEntity.GetFieldDescriptorByANYString(dr.Item(2), CustomSubEntity.GetEntityManager(HostFramework, dr.Item(1))))
                                    End If
                                End If
                            End If
                        End If
                    Next
                    ' Missing an entity key stops here, before any control is disabled or a worker
                    ' starts, so the user can mark a key and press Finish again.
                    If EntityField.Count = 0 Then
                        MessageBox.Show("Please select a 'key' field for the COMPANY table.", "import ", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                    ' With no custom-table key, answering No cancels the import. Answering Yes
                    ' continues, and CustomTableKey is then set to False.
                    If SubentityField.Count = 0 Then
                        If MessageBox.Show("You have no 'key' field for the CUSTOM table." & Chr(13) & Chr(13) & "Import all records as new records?", "Import Wizard ", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                            Exit Sub
                        End If
                    End If
                    ' BackgroundArgs bundles everything the worker receives through
                    ' RunWorkerAsync: source data, mappings, both key lists, merge choices and the
                    ' custom-key flag.
                    Dim argument As BackgroundArgs = New BackgroundArgs

                    argument.ImportedData = gDs
                    argument.Mappings = MappingDatas
                    argument.EntityFields = EntityField
                    argument.SubEntityFields = SubentityField
                    ' The merge choices travel as combo box indexes; a box with nothing selected
                    ' gives -1.
                    argument.SelectedParentIndex = cboParentRecordMerge.SelectedIndex
                    argument.SelectedChildIndex = cboChildRecordMerge.SelectedIndex
                    ' CustomTableKey is True exactly when at least one custom-table key field was
                    ' found.
                    If SubentityField.Count = 0 Then
                        argument.CustomTableKey = False
                    Else
                        argument.CustomTableKey = True
                    End If
                    'Enable/disable buttons
                    wizMap.FinishButtonEnabled = DevComponents.DotNetBar.eWizardButtonState.False
                    wizMap.BackButtonEnabled = DevComponents.DotNetBar.eWizardButtonState.False
                    wizMap.NextButtonEnabled = DevComponents.DotNetBar.eWizardButtonState.False
                    btnResetMapping.Enabled = False
                    btnImportMapping.Enabled = False
                    btnSaveMapping.Enabled = False
                    ' Disabling Finish, Back, Next, the mapping buttons and the grid keeps a
                    ' second Finish from starting another worker and stops the mapping from being
                    ' edited during the import.
                    DataGridView1.Enabled = False

                    ' The bar's maximum is the row count of the first table in gDs, so progress is
                    ' measured in source rows; an empty source gives a maximum of 0.
                    ProgressBar1.Maximum = gDs.Tables(0).Rows.Count
                    ProgressBar1.Value = 0
                    ProgressBar1.Visible = True
                    lblProgress.Visible = True
                    ' The "N0" format adds digit grouping and no decimals, for example 12345 shows
                    ' as "12,345" under an English culture.
                    lblProgress.Text = "Importing " & gDs.Tables(0).Rows.Count.ToString("N0") & " records."
                    ' A new worker is made on each Finish and stored in the form field, where the
                    ' Cancel handler finds it through IsBusy.
                    bgwCompany = New System.ComponentModel.BackgroundWorker
                    bgwCompany.WorkerReportsProgress = True ' enable bgw progress reports
                    bgwCompany.WorkerSupportsCancellation = True ' enable bgw cancelling
                    ' RunWorkerAsync returns at once, so the handler ends while the import carries
                    ' on in the background.
                    bgwCompany.RunWorkerAsync(argument)
                    Exit Sub

                ' Follows the COMPANY case, except that field names are passed to the Contacts
                ' lookup as strings and the custom ID test compares against each row's own table
                ' name.
                Case "CONTACT"
                    Dim EntityField As New ArrayList
                    Dim SubentityField As New ArrayList
                    For Each dr As DataRow In MappingDatas.Tables(0).Rows
                        If Not (dr.Item(3) Is DBNull.Value) Then
                            If dr.Item(1).ToString.ToUpper = "Contact".ToUpper Then
                                If dr.Item(3) = True Then
                                    If dr.Item(2).ToString.ToUpper = "ContactID".ToUpper Then
                                        EntityField.Add("CONTACTID")
                                    Else
                                        EntityField.Add(Contacts.GetContactFieldDescriptorByANY(dr.Item(2).ToString, HostFramework))
                                    End If
                                End If
                            Else
                                If dr.Item(3) = True Then
                                    ' A custom field named after its own table plus "ID" (for
                                    ' example table "Orders", field "ordersid") is added as the
                                    ' name "OrdersID" the import looks up, instead of a descriptor.
                                    If dr.Item(2).ToString.ToUpper = dr.Item(1).ToString.ToUpper + "ID" Then
                                        SubentityField.Add(gStrTableName + "ID")
                                    Else
                                        SubentityField.Add(CustomSubEntity.GetFieldDescriptorByANYString(dr.Item(2).ToString, CustomSubEntity.GetEntityManager(HostFramework, dr.Item(1))))
                                    End If
                                End If
                            End If
                        End If
                    Next
                    If EntityField.Count = 0 Then
                        MessageBox.Show("Please select a 'key' field for the CONTACT table.", "import ", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                    If SubentityField.Count = 0 Then
                        If MessageBox.Show("You have no 'key' field for the CUSTOM table." & Chr(13) & Chr(13) & "Import all records as new records?", "Import Wizard ", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                            Exit Sub
                        End If
                    End If
                    Dim argument As BackgroundArgs = New BackgroundArgs

                    argument.ImportedData = gDs
                    argument.Mappings = MappingDatas
                    argument.EntityFields = EntityField
                    argument.SubEntityFields = SubentityField
                    argument.SelectedParentIndex = cboParentRecordMerge.SelectedIndex
                    argument.SelectedChildIndex = cboChildRecordMerge.SelectedIndex
                    If SubentityField.Count = 0 Then
                        argument.CustomTableKey = False
                    Else
                        argument.CustomTableKey = True
                    End If

                    'Enable/disable buttons
                    wizMap.FinishButtonEnabled = DevComponents.DotNetBar.eWizardButtonState.False
                    wizMap.BackButtonEnabled = DevComponents.DotNetBar.eWizardButtonState.False
                    wizMap.NextButtonEnabled = DevComponents.DotNetBar.eWizardButtonState.False
                    btnResetMapping.Enabled = False
                    btnImportMapping.Enabled = False
                    btnSaveMapping.Enabled = False
                    DataGridView1.Enabled = False

                    ProgressBar1.Maximum = gDs.Tables(0).Rows.Count
                    ProgressBar1.Value = 0
                    ProgressBar1.Visible = True
                    lblProgress.Visible = True
                    lblProgress.Text = "Importing " & gDs.Tables(0).Rows.Count.ToString("N0") & " records."
                    bgwContact = New System.ComponentModel.BackgroundWorker
                    bgwContact.WorkerReportsProgress = True ' enable bgw progress reports
                    bgwContact.WorkerSupportsCancellation = True ' enable bgw cancelling
                    bgwContact.RunWorkerAsync(argument)
                    Exit Sub
                ' Follows the COMPANY case, except that no custom ID name is special-cased: every
                ' custom key field is resolved to a descriptor.
                Case "GROUP"
                    Dim EntityField As New ArrayList
                    Dim SubentityField As New ArrayList
                    For Each dr As DataRow In MappingDatas.Tables(0).Rows
                        If Not (dr.Item(3) Is DBNull.Value) Then
                            If dr.Item(1).ToString.ToUpper = "Group".ToUpper Then
                                If dr.Item(3) = True Then
                                    If dr.Item(2).ToString.ToUpper = "GroupID".ToUpper Then
                                        EntityField.Add("GROUPID")
                                    Else
                                        EntityField.Add(Groups.GetGroupFieldDescriptorByANY(dr.Item(2), HostFramework))
                                    End If
                                End If
                            Else
                                If dr.Item(3) = True Then
                                    SubentityField.Add(CustomSubEntity.GetFieldDescriptorByANYString(dr.Item(2), CustomSubEntity.GetEntityManager(HostFramework, dr.Item(1))))
                                End If
                            End If
                        End If
                    Next
                    If EntityField.Count = 0 Then
                        MessageBox.Show("Please select a 'key' field for the GROUP table.", "import ", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                    If SubentityField.Count = 0 Then
                        If MessageBox.Show("You have no 'key' field for the CUSTOM table." & Chr(13) & Chr(13) & "Import all records as new records?", "Import Wizard ", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                            Exit Sub
                        End If
                    End If
                    Dim argument As BackgroundArgs = New BackgroundArgs

                    argument.ImportedData = gDs
                    argument.Mappings = MappingDatas
                    argument.EntityFields = EntityField
                    argument.SubEntityFields = SubentityField
                    argument.SelectedParentIndex = cboParentRecordMerge.SelectedIndex
                    argument.SelectedChildIndex = cboChildRecordMerge.SelectedIndex
                    If SubentityField.Count = 0 Then
                        argument.CustomTableKey = False
                    Else
                        argument.CustomTableKey = True
                    End If
                    'Enable/disable buttons
                    wizMap.FinishButtonEnabled = DevComponents.DotNetBar.eWizardButtonState.False
                    wizMap.BackButtonEnabled = DevComponents.DotNetBar.eWizardButtonState.False
                    wizMap.NextButtonEnabled = DevComponents.DotNetBar.eWizardButtonState.False
                    btnResetMapping.Enabled = False
                    btnImportMapping.Enabled = False
                    btnSaveMapping.Enabled = False
                    DataGridView1.Enabled = False

                    ProgressBar1.Maximum = gDs.Tables(0).Rows.Count
                    ProgressBar1.Value = 0
                    ProgressBar1.Visible = True
                    lblProgress.Visible = True
                    lblProgress.Text = "Importing " & gDs.Tables(0).Rows.Count.ToString("N0") & " records."
                    bgwGroup = New System.ComponentModel.BackgroundWorker
                    bgwGroup.WorkerReportsProgress = True ' enable bgw progress reports
                    bgwGroup.WorkerSupportsCancellation = True ' enable bgw cancelling
                    bgwGroup.RunWorkerAsync(argument)
                    Exit Sub
                ' Follows the same flow. The entity lookup here takes the framework first and the
                ' field second, and no Exit Sub is needed because this is the last case.
                Case "OPPORTUNITY"
                    Dim EntityField As New ArrayList
                    Dim SubentityField As New ArrayList
                    For Each dr As DataRow In MappingDatas.Tables(0).Rows
                        If Not (dr.Item(3) Is DBNull.Value) Then
                            If dr.Item(1).ToString.ToUpper = "Opportunity".ToUpper Then
                                If dr.Item(3) = True Then
                                    If dr.Item(2).ToString.ToUpper = "OpportunityID".ToUpper Then
                                        EntityField.Add("OPPORTUNITYID")
                                    Else
                                        EntityField.Add(Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, dr.Item(2)))
                                    End If
                                End If
                            Else
                                If dr.Item(3) = True Then
                                    SubentityField.Add(CustomSubEntity.GetFieldDescriptorByANYString(dr.Item(2), CustomSubEntity.GetEntityManager(HostFramework, dr.Item(1))))
                                End If
                            End If
                        End If
                    Next
                    If EntityField.Count = 0 Then
                        MessageBox.Show("Please select a 'key' field for the OPPORTUNITY table.", "import ", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                    If SubentityField.Count = 0 Then
                        If MessageBox.Show("You have no 'key' field for the CUSTOM table." & Chr(13) & Chr(13) & "Import all records as new records?", "Import Wizard ", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                            Exit Sub
                        End If
                    End If
                    Dim argument As BackgroundArgs = New BackgroundArgs
                    argument.ImportedData = gDs
                    argument.Mappings = MappingDatas
                    argument.EntityFields = EntityField
                    argument.SubEntityFields = SubentityField
                    argument.SelectedParentIndex = cboParentRecordMerge.SelectedIndex
                    argument.SelectedChildIndex = cboChildRecordMerge.SelectedIndex
                    If SubentityField.Count = 0 Then
                        argument.CustomTableKey = False
                    Else
                        argument.CustomTableKey = True
                    End If
                    'Enable/disable buttons
                    wizMap.FinishButtonEnabled = DevComponents.DotNetBar.eWizardButtonState.False
                    wizMap.BackButtonEnabled = DevComponents.DotNetBar.eWizardButtonState.False
                    wizMap.NextButtonEnabled = DevComponents.DotNetBar.eWizardButtonState.False
                    btnResetMapping.Enabled = False
                    btnImportMapping.Enabled = False
                    btnSaveMapping.Enabled = False
                    DataGridView1.Enabled = False

                    ProgressBar1.Maximum = gDs.Tables(0).Rows.Count
                    ProgressBar1.Value = 0
                    ProgressBar1.Visible = True
                    lblProgress.Visible = True
                    lblProgress.Text = "Importing " & gDs.Tables(0).Rows.Count.ToString("N0") & " records."
                    bgwOpportunity = New System.ComponentModel.BackgroundWorker
                    bgwOpportunity.WorkerReportsProgress = True ' enable bgw progress reports
                    bgwOpportunity.WorkerSupportsCancellation = True ' enable bgw cancelling
                    bgwOpportunity.RunWorkerAsync(argument)
            End Select

        Catch ex As Exception
            If LogFile Then
                Log("--------------ERROR----------------------------------------------------")
            End If
            If LogFile Then
                Log(ex.Message)
            End If
            If LogFile Then
                Log(ex.StackTrace)
            End If
            If LogFile Then
                Log("-----------------------------------------------------------------------")
            End If
            ' Import setup failures are tagged "Import Data". Because the Catch comes before any
            ' control is disabled in most failure paths, the wizard usually stays usable.
            LogError.Write(ex, "Import Data")
        Finally
            Try

            Catch ex As Exception
            End Try
        End Try
    End Sub

    Private Sub WizardPage3_NextButtonClick(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs)

    End Sub

    ''' <summary>
    ''' Changing the target table re-validates the tables page with True and rewrites
    ''' lblCustomRecord to name the kind of record that gets attached to a matching custom record.
    ''' </summary>
    Private Sub cboACTTableName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboACTTableName.SelectedIndexChanged
        WizTables_validate(True)
        Select Case cboACTTableName.Text.ToUpper
            Case "CONTACT"
                lblCustomRecord.Text = "If custom record is found, attach mulitple contacts to the record (key must be set for custom table)."
            Case "COMPANY"
                lblCustomRecord.Text = "If custom record is found, attach mulitple companies to the record (key must be set for custom table)."
            Case "GROUP"
                lblCustomRecord.Text = "If custom record is found, attach mulitple groups to the record (key must be set for custom table)."
            Case "OPPORTUNITY"
                lblCustomRecord.Text = "If custom record is found, attach mulitple opportunities to the record (key must be set for custom table)."
        End Select
    End Sub

    ''' <summary>
    ''' Changing the custom table only re-validates the tables page; gStrTableName is not updated
    ''' until Next is pressed.
    ''' </summary>
    Private Sub cboCustomTableNames_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboCustomTableNames.SelectedIndexChanged
        WizTables_validate(True)
    End Sub

End Class
