' Runs the Excel-to-table import wizard for notes. The Excel page checks that the workbook at
' gStrExcelName exists and that a sheet is chosen. Pressing Next on the tables page reads that
' sheet into the shared gDs and fills DataGridView1, where each row maps an Excel field to a table
' and a table field. The grid's mapping can be saved to XML. Finish turns the grid into a matched
' DataSet and passes it, with gDs, to the import routine for the selected table. CancelImport is
' shared between the Cancel button, the Finish handler and those routines.
Imports System.Data.SqlClient
Imports Gallanex.Common.Utilities
Imports System.IO
Imports System.Collections.Generic
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Controls
Imports Microsoft.Office.Interop

Partial Public Class frmImportNotes
    Inherits System.Windows.Forms.Form

#Region " Map Window "
#Region " ButtonClick Event "
    ''' <summary>
    ''' Writes the current mapping to an XML file as a DataSet with two tables. ImportMapper gets
    ''' one row per grid row, built from its first three cells. TableMapper gets a single row
    ''' holding the selected table, the literal "Note", the Excel path, the sheet name and the
    ''' header flag. Nothing is written if the dialog is cancelled.
    ''' </summary>
    Private Sub btnSaveMapping_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSaveMapping.Click
        Dim x As New SaveFileDialog
        Dim ds As DataSet
        Dim dr As DataRow
        Dim dt As DataTable
        Dim cbocell As DataGridViewRow
        Dim newRow As DataRow

        x.Filter = "XML files (*.xml)|*.xml"
        ' Personal is the user's Documents folder, so the dialog opens there.
        x.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
        If x.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            Try

                ds = New DataSet
                dt = New DataTable("ImportMapper")
                dt.Columns.Add("Excel Fields", Type.GetType("System.String"))
                dt.Columns.Add("Table Name", Type.GetType("System.String"))
                dt.Columns.Add("Table Fields", Type.GetType("System.String"))
                ds.Tables.Add(dt)
                ' Cells are copied by position, so the grid's first three columns must be Excel
                ' field, table name and table field, in that order, for the saved file to line up
                ' with the ImportMapper columns.
                For Each cbocell In DataGridView1.Rows
                    newRow = Nothing
                    newRow = dt.NewRow
                    newRow(0) = cbocell.Cells(0).Value
                    newRow(1) = cbocell.Cells(1).Value
                    newRow(2) = cbocell.Cells(2).Value
                    ds.Tables("ImportMapper").Rows.Add(newRow)
                Next
                dt = New DataTable("TableMapper")
                dt.Columns.Add("ActTable", Type.GetType("System.String"))
                dt.Columns.Add("CustomTable", Type.GetType("System.String"))
                dt.Columns.Add("ExcelFile", Type.GetType("System.String"))
                dt.Columns.Add("SheetName", Type.GetType("System.String"))
                dt.Columns.Add("HeaderFirstRow", Type.GetType("System.String"))
                ds.Tables.Add(dt)
                dr = dt.NewRow
                dr(0) = Me.cboACTTableName.Text
                ' The CustomTable column is always filled with "Note", whichever table is
                ' selected.
                dr(1) = "Note"
                dr(2) = Me.gStrExcelName
                dr(3) = Me.cboSheetNames.Text
                ' The header flag is stored as the text "True" or "False", because every
                ' TableMapper column is typed as String.
                dr(4) = IIf(chkHeader.Checked = True, "True", "False")
                ds.Tables("TableMapper").Rows.Add(dr)

                ' ".xml" is appended only when it is missing, and the check ignores case. "map"
                ' becomes "map.xml", while "map.XML" is kept as it is.
                ds.WriteXml(x.FileName + IIf(x.FileName.ToUpper.EndsWith(".XML"), "", ".xml"))

            Catch ex As Exception
                ' Any failure while building or writing the DataSet is logged and reported to the
                ' user, and no further save is attempted.
                If LogFile Then Log("--------------ERROR----------------------------------------------------")
                If LogFile Then Log(ex.Message)
                If LogFile Then Log(ex.StackTrace)
                If LogFile Then Log("-----------------------------------------------------------------------")
                Dim strError As String = ex.ToString
                LogError.Write(ex, "btnSaveMapping_Click")
                MessageBox.Show("The mapping could not be saved." & vbCr & vbCr & ex.Message, "Import Tool", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
    End Sub
#End Region
#Region " Combo changed event "
    Private Sub ComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles DataGridView1.EditingControlShowing


        Try

        Catch ex As Exception
            If LogFile Then Log("--------------ERROR----------------------------------------------------")
            If LogFile Then Log(ex.Message)
            If LogFile Then Log(ex.StackTrace)
            If LogFile Then Log("-----------------------------------------------------------------------")
            LogError.Write(ex, "ComboBox_SelectedIndexChanged")
        End Try


    End Sub
#End Region
#Region " DataGridView "

    ''' <summary>
    ''' When the edited cell is in the second column (table name), the Table Fields cell of the
    ''' current row is replaced with a combo box holding the fields of the chosen table. The column
    ''' test reads the grid's current cell address, not the event arguments.
    ''' </summary>
    Private Sub DataGridView1_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellValueChanged
        Dim strSELECTEDCELL As String
        Try
            If CInt(DirectCast(sender, DataGridView).CurrentCellAddress.X) = 1 Then

                ' The value comes from the first selected cell, so the selection must be the
                ' table-name cell that was just edited. An empty cell yields Nothing and nothing
                ' changes.
                strSELECTEDCELL = DirectCast(sender, DataGridView).SelectedCells(0).Value
                If strSELECTEDCELL Is Nothing = False Then
                    If strSELECTEDCELL = "Contact" Then
                        Dim dgvCboContacts As New DataGridViewComboBoxCell
                        ' Cloning gives this row its own cell instance. The template itself is
                        ' never placed in the grid, so it can be cloned again for other rows.
                        dgvCboContacts = gDgvCboContacts.Clone

                        dgvCboContacts.Sorted = True
                        ' This auto-matches the row. If the row's Excel field is "Phone" and the
                        ' contact list contains "Phone", it is preselected. Otherwise the new cell
                        ' stays empty for the user to choose.
                        If dgvCboContacts.Items.Contains(DataGridView1("Excel Fields", DataGridView1.CurrentCell.RowIndex).Value) Then
                            dgvCboContacts.Value = DataGridView1("Excel Fields", DataGridView1.CurrentCell.RowIndex).Value
                        End If
                        Try
                            ' Replacing the cell can fail. In this branch the failure is only
                            ' logged, whereas the other branches also show it in a message box.
                            DataGridView1("Table Fields", DataGridView1.CurrentCell.RowIndex) = dgvCboContacts
                        Catch ex As Exception
                            If LogFile Then Log("--------------ERROR----------------------------------------------------")
                            If LogFile Then Log(ex.Message)
                            If LogFile Then Log(ex.StackTrace)
                            If LogFile Then Log("-----------------------------------------------------------------------")
                        End Try

                    ElseIf strSELECTEDCELL = "Company" Then
                        Dim dgvCboCompanys As New DataGridViewComboBoxCell
                        dgvCboCompanys = gDgvCboCompanys.Clone
                        dgvCboCompanys.Sorted = True
                        Try
                            If dgvCboCompanys.Items.Contains(DataGridView1("Excel Fields", DataGridView1.CurrentCell.RowIndex).Value) Then
                                dgvCboCompanys.Value = DataGridView1("Excel Fields", DataGridView1.CurrentCell.RowIndex).Value
                            End If
                            DataGridView1("Table Fields", DataGridView1.CurrentCell.RowIndex) = dgvCboCompanys
                        Catch ex As Exception
                            If LogFile Then Log("--------------ERROR----------------------------------------------------")
                            If LogFile Then Log(ex.Message)
                            If LogFile Then Log(ex.StackTrace)
                            If LogFile Then Log("-----------------------------------------------------------------------")
                            MessageBox.Show(ex.ToString)
                        End Try

                    ElseIf strSELECTEDCELL = "Group" Then
                        ' Sorted is not set here, so group fields keep the order of the template.
                        Dim dgvCboGroups As New DataGridViewComboBoxCell
                        dgvCboGroups = gDgvCboGroups.Clone
                        Try
                            If dgvCboGroups.Items.Contains(DataGridView1("Excel Fields", DataGridView1.CurrentCell.RowIndex).Value) Then
                                dgvCboGroups.Value = DataGridView1("Excel Fields", DataGridView1.CurrentCell.RowIndex).Value
                            End If
                            DataGridView1("Table Fields", DataGridView1.CurrentCell.RowIndex) = dgvCboGroups
                        Catch ex As Exception
                            If LogFile Then Log("--------------ERROR----------------------------------------------------")
                            If LogFile Then Log(ex.Message)
                            If LogFile Then Log(ex.StackTrace)
                            If LogFile Then Log("-----------------------------------------------------------------------")
                            MessageBox.Show(ex.ToString)
                        End Try
                    Else
                        ' Any table name other than Contact, Company or Group gets the generic
                        ' field list.
                        Dim dgvCboField As New DataGridViewComboBoxCell
                        dgvCboField = gDgvCboField.Clone

                        dgvCboField.Sorted = True
                        Try
                            If dgvCboField.Items.Contains(DataGridView1("Excel Fields", DataGridView1.CurrentCell.RowIndex).Value) Then
                                dgvCboField.Value = DataGridView1("Excel Fields", DataGridView1.CurrentCell.RowIndex).Value
                            End If
                            DataGridView1("Table Fields", DataGridView1.CurrentCell.RowIndex) = dgvCboField
                        Catch ex As Exception
                            If LogFile Then Log("--------------ERROR----------------------------------------------------")
                            If LogFile Then Log(ex.Message)
                            If LogFile Then Log(ex.StackTrace)
                            If LogFile Then Log("-----------------------------------------------------------------------")
                            MessageBox.Show(ex.ToString)
                        End Try

                    End If
                End If
            End If

        Catch ex As Exception
            If LogFile Then Log("--------------ERROR----------------------------------------------------")
            If LogFile Then Log(ex.Message)
            If LogFile Then Log(ex.StackTrace)
            If LogFile Then Log("-----------------------------------------------------------------------")
            ' Outer failures, including the casts of sender, are recorded under the label
            ' "ComboBox_SelectedIndexChanged".
            LogError.Write(ex, "ComboBox_SelectedIndexChanged")
        End Try
    End Sub

#End Region
#End Region

#Region " Wiz Excel Page "

#Region " Validation "

    ''' <summary>
    ''' Checks the Excel page in two steps: first that the workbook file exists, then that a sheet
    ''' is chosen. It returns True only when both pass. DisplayMessages decides whether a failure
    ''' also shows a message box. If an exception is caught, the function falls through and returns
    ''' the default, False.
    ''' </summary>
    Private Function WizExcel_validate(ByVal DisplayMessages As Boolean) As Boolean
        Try

            If IO.File.Exists(gStrExcelName) = False Then
                If DisplayMessages = True Then MessageBox.Show("Please locate an excel file to import.", "Gallanex.UI.Impact.v5", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' On a failed check the Next button state is set to True, and it is set to Default
                ' only when both checks pass.
                Me.wizExcel.NextButtonEnabled = DevComponents.DotNetBar.eWizardButtonState.True
                Return False
            End If


            ' SelectedIndex is -1 when no list item is chosen, so typing a sheet name that is not
            ' in the list does not pass.
            If cboSheetNames.SelectedIndex = -1 Then
                If DisplayMessages = True Then MessageBox.Show("Please select the sheet from the excel file.", "Gallanex.UI.Impact.v5", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.wizExcel.NextButtonEnabled = DevComponents.DotNetBar.eWizardButtonState.True
                Me.cboSheetNames.Focus()
                Return False
            Else
                Me.wizExcel.NextButtonEnabled = DevComponents.DotNetBar.eWizardButtonState.Default
                Return True
            End If

        Catch ex As Exception
            If LogFile Then Log("--------------ERROR----------------------------------------------------")
            If LogFile Then Log(ex.Message)
            If LogFile Then Log(ex.StackTrace)
            If LogFile Then Log("-----------------------------------------------------------------------")
            LogError.Write(ex, "WizExcel_validate")
        End Try
    End Function

#End Region
#Region " Tabs "

    Private Sub wizExcel_AfterPageDisplayed(ByVal sender As Object, ByVal e As System.EventArgs) Handles wizExcel.AfterPageDisplayed
        Try
            ' The page is validated silently each time it is shown, so the Next button state is
            ' refreshed without prompting the user.
            Call WizExcel_validate(False)
        Catch ex As Exception
            If LogFile Then Log("--------------ERROR----------------------------------------------------")
            If LogFile Then Log(ex.Message)
            If LogFile Then Log(ex.StackTrace)
            If LogFile Then Log("-----------------------------------------------------------------------")
            LogError.Write(ex, "wizExcel_AfterPageDisplayed")
        End Try
    End Sub

#End Region

#End Region
#Region " Wiz Tables Screen "
#Region " TabEvents "

    Private Sub wizTables_AfterPageDisplayed(ByVal sender As Object, ByVal e As System.EventArgs) Handles wizTables.AfterPageDisplayed
        Try
            Call WizTables_validate(False)
        Catch ex As Exception
            If LogFile Then Log("--------------ERROR----------------------------------------------------")
            If LogFile Then Log(ex.Message)
            If LogFile Then Log(ex.StackTrace)
            If LogFile Then Log("-----------------------------------------------------------------------")
            LogError.Write(ex, "wizExcel_AfterPageDisplayed")
        End Try
    End Sub


    ''' <summary>
    ''' Moving past the tables page sets gStrTableName to "Notes" and re-reads the chosen sheet into
    ''' gDs. FillDataGridView then rebuilds the mapping grid from it. Going back and pressing Next
    ''' again re-reads the file. With no sheet text, gDs and the grid keep their previous contents.
    ''' </summary>
    Private Sub WizardPage3_NextButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles wizTables.NextButtonClick
        Try
            gStrTableName = "Notes"

            If cboSheetNames.Text <> "" Then
                gDs = getDataFromXLS(gStrExcelName, cboSheetNames.Text.ToString)
                FillDataGridView()
            End If
        Catch ex As Exception
            If LogFile Then Log("--------------ERROR----------------------------------------------------")
            If LogFile Then Log(ex.Message)
            If LogFile Then Log(ex.StackTrace)
            If LogFile Then Log("-----------------------------------------------------------------------")
            LogError.Write(ex, "TableName")
        End Try

    End Sub
#End Region
#Region " Validation "

    ''' <summary>
    ''' Only checks that a table is chosen in cboACTTableName. Unlike WizExcel_validate, a failed
    ''' check leaves the Next button state unchanged and only moves focus to the combo box. A caught
    ''' exception returns the default, False.
    ''' </summary>
    Private Function WizTables_validate(ByVal DisplayMessages As Boolean) As Boolean
        Try

            If cboACTTableName.SelectedIndex = -1 Then
                If DisplayMessages = True Then MessageBox.Show("Please select the 'ACT Table' from the list.", "Gallanex.UI.Impact.v5", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.cboACTTableName.Focus()
                Return False
            Else
                Me.wizTables.NextButtonEnabled = DevComponents.DotNetBar.eWizardButtonState.Default
                Return True
            End If

        Catch ex As Exception
            If LogFile Then Log("--------------ERROR----------------------------------------------------")
            If LogFile Then Log(ex.Message)
            If LogFile Then Log(ex.StackTrace)
            If LogFile Then Log("-----------------------------------------------------------------------")
            LogError.Write(ex, "WizTables_validate")
        End Try
    End Function

#End Region
#End Region
#Region " Wiz Map Screen "
#Region " TabEvents "
#End Region
#End Region
#Region " Wiz Finish Screen "
    Private Sub wizMap_CancelButtonClick() Handles wizMap.CancelButtonClick
        ' This flag is also reset and read by the Finish handler and shared with the import
        ' routines.
        CancelImport = True
    End Sub

    ''' <summary>
    ''' Builds dsMatchedData from the grid, imports gDs into the table chosen in cboACTTableName,
    ''' then reports the result. A result of 0 from the import routine counts as success. Any other
    ''' value offers the error report.
    ''' </summary>
    Private Sub WizardPage4_FinishButtonClick() Handles wizMap.FinishButtonClick
        Try
            Dim strTableName As String
            Dim intResult As Integer
            Dim dsMatchedData As DataSet
            Dim dt As DataTable
            Dim col As DataColumn
            Dim dColumns As DataGridViewColumn
            Dim newRow As DataRow
            Dim headRow As DataGridViewRow
            Try

                dsMatchedData = Nothing
                dsMatchedData = New DataSet

                dt = New DataTable
                ' The new table takes its column names from the grid's column names. The grid
                ' needs at least three columns, because three cells are copied by index below.
                For Each dColumns In DataGridView1.Columns
                    col = New DataColumn
                    col.ColumnName = dColumns.Name.ToString
                    dt.Columns.Add(col)
                Next

                For Each headRow In DataGridView1.Rows
                    newRow = dt.NewRow
                    newRow(0) = headRow.Cells(0).Value
                    newRow(1) = headRow.Cells(1).Value
                    newRow(2) = headRow.Cells(2).Value
                    dt.Rows.Add(newRow)
                Next
                dsMatchedData.Tables.Add(dt)

                intResult = 0
                ' CancelImport is cleared before the dispatch, so only a cancel raised during this
                ' import, or the unsupported-table case, stops the completion message.
                CancelImport = False
                ' Upper-casing makes the match ignore case, so "Contact" becomes "CONTACT". With
                ' no selection, SelectedItem is Nothing, and the resulting exception is caught and
                ' logged below.
                strTableName = cboACTTableName.SelectedItem.ToString.ToUpper

                Select Case strTableName
                    Case "COMPANY"
                        intResult = ImportCompanyData(gDs, dsMatchedData)
                    Case "CONTACT"
                        intResult = ImportContactData(gDs, dsMatchedData)
                    Case "GROUP"
                        intResult = ImportGroupData(gDs, dsMatchedData)
                    Case Else
                        MessageBox.Show("Importing into the selected table is not supported.", "Import Tool", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        ' An unsupported table leaves intResult at 0 but sets CancelImport. The
                        ' success message and the Close are skipped, and the controls are
                        ' re-enabled instead.
                        CancelImport = True
                End Select

                If intResult = 0 Then
                    If CancelImport = False Then
                        ' The count shown is every row in the first table of gDs, the data read
                        ' from the sheet. "N0" adds group separators with no decimals, so 12345
                        ' shows as "12,345" in an English culture.
                        MessageBox.Show("Data import complete: " & gDs.Tables(0).Rows.Count.ToString("N0") & " rows imported.", "Import Tool", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Me.Close()
                    Else
                        Me.wizMap.FinishButtonEnabled = DevComponents.DotNetBar.eWizardButtonState.Default
                        Me.wizMap.BackButtonEnabled = DevComponents.DotNetBar.eWizardButtonState.Default
                        Me.wizMap.NextButtonEnabled = DevComponents.DotNetBar.eWizardButtonState.Default
                        btnResetMapping.Enabled = True
                        btnImportMapping.Enabled = True
                        btnSaveMapping.Enabled = True
                        DataGridView1.Enabled = True
                    End If
                Else
                    If MessageBox.Show("ERRORS: There were data issues during the import." & vbCr & vbCr & " Do you want to view the report?", "Import Tool", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                        ' TrackError is called with Nothing and True only when the user answers
                        ' Yes.
                        TrackError(Nothing, True)
                    End If
                End If
                ' After every outcome, the wizard buttons, the mapping buttons and the grid are
                ' set back to enabled, so the mapping can be changed and the import run again.
                Me.wizMap.FinishButtonEnabled = DevComponents.DotNetBar.eWizardButtonState.Default
                Me.wizMap.BackButtonEnabled = DevComponents.DotNetBar.eWizardButtonState.Default
                Me.wizMap.NextButtonEnabled = DevComponents.DotNetBar.eWizardButtonState.Default
                btnResetMapping.Enabled = True
                btnImportMapping.Enabled = True
                btnSaveMapping.Enabled = True
                DataGridView1.Enabled = True

            Catch ex As Exception
                If LogFile Then Log("--------------ERROR----------------------------------------------------")
                If LogFile Then Log(ex.Message)
                If LogFile Then Log(ex.StackTrace)
                If LogFile Then Log("-----------------------------------------------------------------------")
                ' Import failures are only logged. No message box is shown here.
                LogError.Write(ex, "Import Data")
            End Try
        Finally
            Try
            Catch ex As Exception

            End Try
        End Try
    End Sub

    Private Sub WizardPage3_NextButtonClick(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs)

    End Sub
#End Region

#Region " cboACTTableName events "
    Private Sub cboACTTableName_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboACTTableName.SelectedIndexChanged
        ' Message boxes are allowed here, but a prompt appears only when the index changes to -1,
        ' for example when the list is cleared.
        WizTables_validate(True)
    End Sub

    Private Sub cboCustomTableNames_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        WizTables_validate(True)
    End Sub

#End Region


    ''' <summary>
    ''' A change in ComboBox1 re-runs the table-page check, which looks only at cboACTTableName.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        WizTables_validate(True)
    End Sub
End Class
