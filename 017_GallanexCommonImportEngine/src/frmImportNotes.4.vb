' Lets the user map spreadsheet columns to target fields for a notes import, working through a
' shared grid and shared template combo cells. LoadExcelFile uses Excel automation only to list
' worksheet names, and getDataFromXLS reads the chosen sheet into a DataSet that callers keep in
' gDs. FillDataGridView then builds one grid row per column of gDs, cloning the field list from
' gDgvCboField, gDgvCboContacts, gDgvCboCompanys or gDgvCboGroups, and ComboBox_Selected swaps the
' current row's field list when a table is chosen. loadMap restores a saved mapping from XML by
' replaying the same steps in order: file, sheet, header flag, field list, data, rows. Grid rows
' always carry their cells in the order column name, table, field, and cells are read back by the
' grid column names "Excel Fields" and "Table Fields".
Imports System.IO
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.UI
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Data
Imports Microsoft.VisualBasic
Imports Microsoft.Office.Interop

Partial Public Class frmImportNotes
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Rebuilds the mapping grid from the columns of gDs.Tables(0), so gDs must already be filled
    ''' by getDataFromXLS and the contact, company and group templates must be populated before this
    ''' runs. Any exception is logged and swallowed, which can leave the grid empty or partly built.
    ''' </summary>
    Public Sub FillDataGridView()
        Try

            If Me.LogFile Then Me.Log("++++++++++++++++++++++++++++")
            If Me.LogFile Then Me.Log("FillDataGridView()")
            If Me.LogFile Then Me.Log("++++++++++++++++++++++++++++")

            'get rid of any rows thatmight exist
            Me.DataGridView1.Rows.Clear()
            If Me.LogFile Then Me.Log("Me.DataGridView1.Rows.Clear()")

            If Me.LogFile Then Me.Log("Put current table into grid headers and set up drop down cells")

            If Me.LogFile Then Me.Log("============================")
            If Me.LogFile Then Me.Log("============================")

            Dim strTableName As String
            strTableName = gStrTableName
            If Me.LogFile Then Me.Log("Table Name: " & gStrTableName)


            If Me.LogFile Then Me.Log("Populate the global field combo box")


            If Me.LogFile Then Me.Log("============================")
            ' The note field template is reset to its three fixed entries on every call, so any
            ' custom field aliases that loadMap added to gDgvCboField are dropped once this method
            ' runs.
            gDgvCboField.Items.Clear()
            gDgvCboField.Items.Add("Note Text")
            gDgvCboField.Items.Add("Display Date")
            gDgvCboField.Items.Add("Is Private")

            If Me.LogFile Then Me.Log("============================")
            gDgvCboCompanys.Sorted = True

            If Me.LogFile Then _
                Me.Log("loop thru imported columns.  Count: " & gDs.Tables(0).Columns.Count.ToString)

            If Me.LogFile Then Me.Log("============================")
            ' If getDataFromXLS returned Nothing or a DataSet with no tables, gDs.Tables(0) throws
            ' here, and the catch below logs it after the rows were already cleared.
            For Each dc As DataColumn In gDs.Tables(0).Columns
                'setup a new row
                Dim dgvRow As New DataGridViewRow
                If Me.LogFile Then Me.Log("Set up new row: " & dc.ColumnName.ToString)

                If Me.LogFile Then Me.Log("Excel Fields")
                ' The first cell holds the spreadsheet column name and is the mapping key that
                ' ComboBox_Selected looks up through the "Excel Fields" column, so it is made read
                ' only.
                Dim dgvTextBoxCell As New DataGridViewTextBoxCell
                dgvTextBoxCell.Value = dc.ColumnName
                dgvRow.Cells.Add(dgvTextBoxCell)

                dgvTextBoxCell.ReadOnly = True

                'add the columns to the combo box


                If Me.LogFile Then Me.Log("Create table combo box with selected custom table & Act table")
                ' Item 0 of the table combo is the Act table chosen in cboACTTableName and item 1
                ' is "Notes"; the branches below pick the default by these positions.
                Dim dgvCboTable As New DataGridViewComboBoxCell
                dgvCboTable.FlatStyle = FlatStyle.Flat
                dgvCboTable.Items.Add(Me.cboACTTableName.Text.ToString)
                If Me.LogFile Then _
                Me.Log("cboACTTableName.Text.ToString: " & Me.cboACTTableName.Text.ToString)
                dgvCboTable.Items.Add("Notes")
                If Me.LogFile Then _
                Me.Log("cboCustomTableNames.Text.ToString: Notes")

                'set the default into the combo
                If gDgvCboField.Items.Contains(dc.ColumnName) Then
                    If Me.LogFile Then _
                        Me.Log("Table name & Table fields. gDgvCboField.Items.Contains(dc.ColumnName)= True")

                    ' When a column name exactly matches a note field (for example a sheet column
                    ' headed "Display Date"), the row defaults to "Notes" and the field cell
                    ' preselects that same name. Items.Contains compares strings exactly, so
                    ' "display date" would not match.
                    dgvCboTable.Value = dgvCboTable.Items.Item(1)
                    dgvRow.Cells.Add(dgvCboTable)
                    Dim dgvCboField As New DataGridViewComboBoxCell
                    ' Clone gives the row its own cell carrying the template's item list, so
                    ' setting Value on it does not touch the shared template; the New instance
                    ' above is simply replaced.
                    dgvCboField = gDgvCboField.Clone
                    dgvCboField.Value = dc.ColumnName
                    dgvRow.Cells.Add(dgvCboField)
                Else
                    If Me.LogFile Then _
                        Me.Log("Table name & Table fields. gDgvCboField.Items.Contains(dc.ColumnName)= False")
                    ' Columns that are not note fields default to the Act table, and the field
                    ' list is chosen from the text of cboACTTableName.
                    dgvCboTable.Value = dgvCboTable.Items.Item(0)
                    dgvRow.Cells.Add(dgvCboTable)

                    If Me.cboACTTableName.Text = "Contact" Then
                        If Me.LogFile Then Me.Log("Contact")
                        Dim dgvContacts As New DataGridViewComboBoxCell
                        dgvContacts = gDgvCboContacts.Clone
                        ' The column name is preselected only if the list contains it; otherwise
                        ' the cell is added with no value for the user to pick.
                        If dgvContacts.Items.Contains(dc.ColumnName) Then
                            dgvContacts.Value = dc.ColumnName
                            dgvRow.Cells.Add(dgvContacts)
                        Else
                            dgvRow.Cells.Add(dgvContacts)
                        End If
                    ElseIf Me.cboACTTableName.Text = "Company" Then
                        If Me.LogFile Then Me.Log("Company")
                        Dim dgvCompanys As New DataGridViewComboBoxCell
                        dgvCompanys = gDgvCboCompanys.Clone
                        If dgvCompanys.Items.Contains(dc.ColumnName) Then
                            dgvCompanys.Value = dc.ColumnName
                            dgvRow.Cells.Add(dgvCompanys)
                        Else
                            dgvRow.Cells.Add(dgvCompanys)
                        End If
                    ElseIf Me.cboACTTableName.Text = "Group" Then
                        If Me.LogFile Then Me.Log("Group")
                        Dim dgvGroups As New DataGridViewComboBoxCell
                        dgvGroups = gDgvCboGroups.Clone

                        If dgvGroups.Items.Contains(dc.ColumnName) Then
                            dgvGroups.Value = dc.ColumnName
                            dgvRow.Cells.Add(dgvGroups)
                        Else
                            dgvRow.Cells.Add(dgvGroups)
                        End If
                    End If

                End If

                'now add the row to the grid
                Me.DataGridView1.Rows.Insert(Me.DataGridView1.Rows.Count, dgvRow)
                If Me.LogFile Then Me.Log("----------------------------")
            Next dc

            If Me.LogFile Then Me.Log("============================")

        Catch ex As Exception
            ' Errors go to the optional log and to LogError and are not rethrown, so the caller
            ' cannot tell that the grid is incomplete.
            If Me.LogFile Then Me.Log("--------------ERROR----------------------------------------------------")
            If Me.LogFile Then Me.Log(ex.Message)
            If Me.LogFile Then Me.Log(ex.StackTrace)
            If Me.LogFile Then Me.Log("-----------------------------------------------------------------------")
            LogError.Write(ex, "FillDataGridView")
        End Try

    End Sub

    ''' <summary>
    ''' Opens the workbook through Excel automation only to read its worksheet names into
    ''' cboSheetNames, and records the path in gStrExcelName and the label for getDataFromXLS to use
    ''' later. No cell data is read here.
    ''' </summary>
    Public Sub LoadExcelFile(ByVal strFileName As String)
        Try

            If Me.LogFile Then Me.Log("++++++++++++++++++++++++++++")
            If Me.LogFile Then Me.Log("LoadExcelFile()")
            If Me.LogFile Then Me.Log("++++++++++++++++++++++++++++")

            'keep track of the global file name
            gStrExcelName = strFileName

            Me.lblExcelFile.Text = strFileName
            If Me.LogFile Then Me.Log("strFileName: " & gStrExcelName)

            'clear existing data
            Me.cboSheetNames.Items.Clear()
            ' The previous file's sheet list is cleared first, so a failed open leaves no stale
            ' names, although gStrExcelName already holds the new path.
            Me.cboSheetNames.Text = ""

            'create Excel objects
            If Me.LogFile Then Me.Log("Beginning of Create Excel Object")
            Dim objSheet As Excel.Worksheet = Nothing
            Dim strSheetName As String = ""

            Dim objExcel As Excel.Application
            ' CreateObject starts a new late-bound Excel instance, which requires Excel to be
            ' installed on the machine.
            objExcel = CreateObject("Excel.Application")

            Dim objBook As Excel.Workbook = Nothing
            ' If Open fails, the inner catch quits and releases the new Excel instance before
            ' rethrowing, so the process is not left running; the outer handler then logs the
            ' error.
            Try
                objBook = objExcel.Workbooks.Open(strFileName)
            Catch
                objExcel.Quit()
                System.Runtime.InteropServices.Marshal.ReleaseComObject(objExcel)
                Throw
            End Try

            If Me.LogFile Then Me.Log("End of Create Excel Object")
            'this code gets the names off all the worksheets and adds them to the combobox
            If Me.LogFile Then Me.Log("this code gets the names off all the worksheets and adds them to the combobox")
            If Me.LogFile Then Me.Log("============================")

            ' The combo lists the sheets in the workbook's own order.
            For Each objSheet In objBook.Worksheets
                Me.cboSheetNames.Items.Add(objSheet.Name)
                If Me.LogFile Then Me.Log("Work sheet name: " & objSheet.Name)
            Next
            If Me.LogFile Then Me.Log("============================")
            If Me.LogFile Then Me.Log("CboSheetNames.items.count: " & Me.cboSheetNames.Items.Count.ToString)


            ' The first sheet is selected by default. For example, sheets "Notes" and "Log" give
            ' items Notes and Log, and the combo shows "Notes". An empty list is set to -1,
            ' meaning no selection.
            If Me.cboSheetNames.Items.Count > 0 Then
                Me.cboSheetNames.SelectedIndex = 0
            Else
                Me.cboSheetNames.SelectedIndex = -1
            End If

            ' Excel is shut down once the names have been copied, because nothing else in this
            ' method needs the workbook.
            objExcel.Quit()
        Catch ex As Exception
            ' Failures are logged and swallowed, so the caller keeps going with an empty sheet
            ' list.
            If Me.LogFile Then Me.Log("--------------ERROR----------------------------------------------------")
            If Me.LogFile Then Me.Log(ex.Message)
            If Me.LogFile Then Me.Log(ex.StackTrace)
            If Me.LogFile Then Me.Log("-----------------------------------------------------------------------")
            LogError.Write(ex, "LoadExcelFile")

        End Try
    End Sub

    ''' <summary>
    ''' Handles a ComboBox selection by replacing the "Table Fields" cell of the grid's current row
    ''' with a fresh clone of the field list that matches the selected text. It preselects the row's
    ''' "Excel Fields" value when that value is in the list. It depends on DataGridView1.CurrentCell
    ''' being set and on the grid having columns with those two names.
    ''' </summary>
    Public Sub ComboBox_Selected(ByVal sender As System.Object, _
                 ByVal e As System.EventArgs)

        Try
            If Me.LogFile Then Me.Log("++++++++++++++++++++++++++++")
            If Me.LogFile Then Me.Log("ComboBox_Selected")
            If Me.LogFile Then Me.Log("++++++++++++++++++++++++++++")

            ' If the sender is not a ComboBox, CType throws and the outer catch logs it through
            ' LogError.
            Dim cbo As ComboBox = CType(sender, ComboBox)

            ' "Contact", "Company" and "Group" select their own templates, and any other text,
            ' such as "Notes" or a custom table name, falls to the note field template in the
            ' final branch.
            If cbo.Text = "Contact" Then
                'assign the contact list combos list to the cell
                Dim dgvContacts As New DataGridViewComboBoxCell
                dgvContacts = gDgvCboContacts.Clone
                dgvContacts.Sorted = True
                ' The grid cell's Value is an Object holding the column name. If the row's Excel
                ' Fields value is "First Name" and the contact list contains "First Name", the new
                ' cell opens with it selected.
                If dgvContacts.Items.Contains(DataGridView1.Item("Excel Fields", (DataGridView1.CurrentCell.RowIndex)).Value) Then
                    dgvContacts.Value = DataGridView1.Item("Excel Fields", (DataGridView1.CurrentCell.RowIndex)).Value
                End If

                ' In this branch the Contains check sits outside the inner Try, so a failure there
                ' reaches the outer handler, whereas the other branches catch it locally and show
                ' a message box.
                Try
                    ' Assigning a new cell object replaces the whole cell, with its items and
                    ' value, instead of editing the old one, so the cell's previous selection is
                    ' lost.
                    Me.DataGridView1.Item("Table Fields", Me.DataGridView1.CurrentCell.RowIndex) = dgvContacts
                Catch ex As Exception
                    If Me.LogFile Then Me.Log("--------------ERROR----------------------------------------------------")
                    If Me.LogFile Then Me.Log(ex.Message)
                    If Me.LogFile Then Me.Log(ex.StackTrace)
                    If Me.LogFile Then Me.Log("-----------------------------------------------------------------------")
                End Try

            ElseIf cbo.Text = "Company" Then

                'assign the contact list combos list to the cell
                Dim dgvCompanys As New DataGridViewComboBoxCell
                dgvCompanys = gDgvCboCompanys.Clone
                dgvCompanys.Sorted = True

                Try
                    'lets see if the column name matches any contact fields
                    If dgvCompanys.Items.Contains(DataGridView1.Item("Excel Fields", (DataGridView1.CurrentCell.RowIndex)).Value) Then
                        dgvCompanys.Value = DataGridView1.Item("Excel Fields", (DataGridView1.CurrentCell.RowIndex)).Value

                    End If

                    Me.DataGridView1.Item("Table Fields", Me.DataGridView1.CurrentCell.RowIndex) = dgvCompanys
                Catch ex As Exception
                    If Me.LogFile Then Me.Log("--------------ERROR----------------------------------------------------")
                    If Me.LogFile Then Me.Log(ex.Message)
                    If Me.LogFile Then Me.Log(ex.StackTrace)
                    If Me.LogFile Then Me.Log("-----------------------------------------------------------------------")
                    MessageBox.Show(ex.ToString)
                End Try

            ElseIf cbo.Text = "Group" Then
                'assign the group list combos list to the cell
                Dim dgvGroups As New DataGridViewComboBoxCell
                dgvGroups = gDgvCboGroups.Clone

                ' lets see if the column name matches any group fields
                Try
                    If dgvGroups.Items.Contains(DataGridView1.Item("Excel Fields", (DataGridView1.CurrentCell.RowIndex)).Value) Then
                        dgvGroups.Value = DataGridView1.Item("Excel Fields", (DataGridView1.CurrentCell.RowIndex)).Value

                    End If
                    Me.DataGridView1.Item("Table Fields", Me.DataGridView1.CurrentCell.RowIndex) = dgvGroups
                Catch ex As Exception
                    If Me.LogFile Then Me.Log("--------------ERROR----------------------------------------------------")
                    If Me.LogFile Then Me.Log(ex.Message)
                    If Me.LogFile Then Me.Log(ex.StackTrace)
                    If Me.LogFile Then Me.Log("-----------------------------------------------------------------------")
                    MessageBox.Show(ex.ToString)
                End Try

            Else
                ' Every text other than the three Act entity names gets the note field list,
                ' including any custom aliases that loadMap added to gDgvCboField.
                Dim dgvCboField As New DataGridViewComboBoxCell
                dgvCboField = gDgvCboField.Clone
                dgvCboField.Sorted = True

                Try
                    If dgvCboField.Items.Contains(DataGridView1.Item("Excel Fields", (DataGridView1.CurrentCell.RowIndex)).Value) Then
                        dgvCboField.Value = DataGridView1.Item("Excel Fields", (DataGridView1.CurrentCell.RowIndex)).Value
                    End If
                    'If the column name doesn't match, insert a filed selection combo box instead.

                    Me.DataGridView1.Item("Table Fields", Me.DataGridView1.CurrentCell.RowIndex) = dgvCboField
                Catch ex As Exception
                    If Me.LogFile Then Me.Log("--------------ERROR----------------------------------------------------")
                    If Me.LogFile Then Me.Log(ex.Message)
                    If Me.LogFile Then Me.Log(ex.StackTrace)
                    If Me.LogFile Then Me.Log("-----------------------------------------------------------------------")
                    MessageBox.Show(ex.ToString)
                End Try

            End If

        Catch ex As Exception
            If Me.LogFile Then Me.Log("--------------ERROR----------------------------------------------------")
            If Me.LogFile Then Me.Log(ex.Message)
            If Me.LogFile Then Me.Log(ex.StackTrace)
            If Me.LogFile Then Me.Log("-----------------------------------------------------------------------")
            LogError.Write(ex, "ComboBox_Selected")

        End Try
    End Sub

    ''' <summary>
    ''' Reads every row of one worksheet into a new DataSet through the Jet OLE DB provider. It
    ''' returns the filled DataSet, or a DataSet with no tables if Fill fails (that failure is only
    ''' logged). It returns Nothing if an earlier step such as opening the connection fails, and
    ''' then shows a warning. The loading label is hidden again on every path by the Finally block.
    ''' </summary>
    Private Function getDataFromXLS(ByVal strFilePath As String, ByVal strSheetName As String) As DataSet
        Try
            If Me.LogFile Then Me.Log("++++++++++++++++++++++++++++")
            If Me.LogFile Then Me.Log("getDataFromXLS")
            If Me.LogFile Then Me.Log("++++++++++++++++++++++++++++")
            If Me.LogFile Then Me.Log("strFilePath(passed): " & strFilePath)
            If Me.LogFile Then Me.Log("strSheetName(passed): " & strSheetName)

            'show the label to warn the user of a pending delay.
            Me.lblLoadingfile.Text = "Loading Excel file.Please wait..."
            Me.lblLoadingfile.Visible = True

            Dim strConnectionString As String

            'I think, there are 3 options for 2007 and 7 options for 2003. 
            'I think there is also an option somewhere to lock the first row. 
            'Then the system knows not to treat it as data.

            'Microsoft Excel 2007
            'HKEY_CLASS_ROOT\Excel.Sheet.12
            '"../Microsoft Office/Office12/EXCEL.EXE" /automation -Embedding

            'Microsoft Excel 2003 Worksheet
            'HKEY_CLASS_ROOT\Excel.Sheet.8
            '"../Program Files/Microsoft Office/OFFICE11/EXCEL.EXE" /automation -Embedding

            If Me.chkHeader.Checked Then
                'assume first row has column headers
                strConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;" & _
                   "Data Source=" & strFilePath & ";" & _
                  "Extended Properties=""Excel 8.0;HDR=Yes;"""
            Else
                'generate column names
                strConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;" & _
                         "Data Source=" & strFilePath & ";" & _
                        "Extended Properties=""Excel 8.0;HDR=No;"""
            End If

            ' The two connection strings differ only in HDR. With Yes the first row supplies the
            ' column names; with No the provider generates names such as F1 and F2 and the first
            ' row is read as data. Generated names rarely match the field lists that
            ' FillDataGridView compares against.
            If Me.LogFile Then Me.Log("strConnectionString: " & strConnectionString)

            'Create connection
            Dim cnSQL As New OleDbConnection(strConnectionString)
            'Open doors for SQL command
            cnSQL.Open()
            If Me.LogFile Then Me.Log("Connection opened")

            'sheet names cannot contain a closing bracket; keep the name inside its brackets
            strSheetName = Replace(strSheetName, "]", "")

            ' The "$" suffix addresses the whole sheet by name, and the brackets allow spaces. A
            ' sheet named "Notes 1" gives SELECT * FROM [Notes 1$], and "Q]1" becomes [Q1$].
            If Me.LogFile Then Me.Log("Select Statement: " & String.Format("SELECT * FROM [{0}$]", strSheetName))
            'Run SQL command
            Dim cmd As New OleDbCommand(String.Format("SELECT * FROM [{0}$]", strSheetName), cnSQL)

            ' The connection is already open, so Fill uses it and leaves it open for the Close
            ' call below.
            Dim da As New OleDbDataAdapter()
            da.SelectCommand = cmd

            If Me.LogFile Then Me.Log("Command text/type setup")

            Dim ds As New DataSet

            ' A Fill failure is logged but not rethrown, and the DataSet is still returned without
            ' tables. gDs.Tables(0) then throws later in FillDataGridView, where it is logged
            ' again.
            Try
                da.Fill(ds)
                If Me.LogFile Then Me.Log("DataSet filled")
            Catch ex As Exception
                If Me.LogFile Then Me.Log("--------------ERROR----------------------------------------------------")
                If Me.LogFile Then Me.Log(ex.Message)
                If Me.LogFile Then Me.Log(ex.StackTrace)
                If Me.LogFile Then Me.Log("-----------------------------------------------------------------------")
                LogError.Write(ex, "getDataFromXLS:daCSV.Fill")
            End Try

            'Clos the connection
            cnSQL.Close()
            'set the connection to nothing
            cnSQL = Nothing
            da = Nothing

            Return ds

        Catch ex As Exception
            ' Failures outside Fill, such as a bad path or a missing provider, warn the user and
            ' return Nothing to the caller.
            If Me.LogFile Then Me.Log("--------------ERROR----------------------------------------------------")
            If Me.LogFile Then Me.Log(ex.Message)
            If Me.LogFile Then Me.Log(ex.StackTrace)
            If Me.LogFile Then Me.Log("-----------------------------------------------------------------------")
            LogError.Write(ex, "getDataFromXLS")
            MessageBox.Show(ex.Message, "Import", _
                   MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return Nothing
        Finally
            ' The Finally block runs on both Return paths, so the loading label never stays
            ' visible after this method ends.
            Me.lblLoadingfile.Visible = False

        End Try

    End Function

    ''' <summary>
    ''' Restores a saved mapping from an XML file. The schema is declared before ReadXml so that the
    ''' file's elements land in typed, named columns. It returns True on success, including when the
    ''' saved Excel file no longer exists (then only the Act table is restored), and False on any
    ''' exception, which is written only to the optional log.
    ''' </summary>
    Private Function loadMap(ByVal strXmlFile As String) As Boolean
        Try
            'create some strucutre to put the xml data into
            'We will need a data table/dataset to tell us how many rows are in the grid.
            Dim dsXmlData As New DataSet

            ' TableMapper holds the settings row. Only Rows(0) is read, so a file with no
            ' TableMapper row throws and the method returns False.
            Dim dtTableMapper As New DataTable("TableMapper")
            'add columns for custom table, act table, excel file, sheet name, and first row is header info
            dtTableMapper.Columns.Add("ActTable", System.Type.GetType("System.String"))

            dtTableMapper.Columns.Add("CustomTable", System.Type.GetType("System.String"))

            dtTableMapper.Columns.Add("ExcelFile", System.Type.GetType("System.String"))

            dtTableMapper.Columns.Add("SheetName", System.Type.GetType("System.String"))

            dtTableMapper.Columns.Add("HeaderFirstRow", System.Type.GetType("System.String"))

            dsXmlData.Tables.Add(dtTableMapper)

            ' ImportMapper holds one row per saved grid row, and its column names match the grid's
            ' own column names.
            Dim dtImportMapper As New DataTable("ImportMapper")
            'these are the actual columns to load into the grid to create the map.
            dtImportMapper.Columns.Add("Excel Fields", System.Type.GetType("System.String"))
            dtImportMapper.Columns.Add("Table Name", System.Type.GetType("System.String"))
            dtImportMapper.Columns.Add("Table Fields", System.Type.GetType("System.String"))

            dsXmlData.Tables.Add(dtImportMapper)


            'load up the xml data
            dsXmlData.ReadXml(strXmlFile)


            'Load up the custom & act table data
            If Me.cboACTTableName.Items.Contains(dsXmlData.Tables.Item("TableMapper").Rows(0).Item("ActTable")) Then
                ' The saved Act table is applied only if it is still an item of cboACTTableName;
                ' otherwise the current selection stays.
                Me.cboACTTableName.Text = dsXmlData.Tables.Item("TableMapper").Rows(0).Item("ActTable")
            End If

            'add the excel file
            If System.IO.File.Exists(CStr(dsXmlData.Tables.Item("TableMapper").Rows(0).Item("ExcelFile"))) Then
                ' LoadExcelFile rebuilds the sheet list, so the saved sheet name has to be applied
                ' after this call and not before it.
                Me.LoadExcelFile(CStr(dsXmlData.Tables.Item("TableMapper").Rows(0).Item("ExcelFile")))

                If Me.cboSheetNames.Items.Contains(dsXmlData.Tables.Item("TableMapper").Rows(0).Item("SheetName")) Then
                    ' If the workbook no longer has the saved sheet, the first sheet chosen by
                    ' LoadExcelFile stays selected.
                    Me.cboSheetNames.Text = dsXmlData.Tables.Item("TableMapper").Rows(0).Item("SheetName")
                End If


                ' The flag is stored as text, so only the exact string "True" checks the box. It
                ' is set before getDataFromXLS because that method reads chkHeader to choose the
                ' HDR setting.
                If dsXmlData.Tables.Item("TableMapper").Rows(0).Item("HeaderFirstRow") = "True" Then
                    Me.chkHeader.Checked = True
                Else
                    Me.chkHeader.Checked = False
                End If

                'populate the combo Contact list
                Dim strTableName As String
                ' The custom table name comes from gStrTableName, not from the XML file.
                strTableName = gStrTableName

                ' Get list of Act fields for custom table
                Dim entityManager As CustomEntityManager(Of CustomSubEntityGallanex) = Classes.CustomSubEntity.GetEntityManager _
                    (Me.gHostApplication.ActFramework, strTableName)

                ' Each custom entity field alias is added to the note field template unless it is
                ' Nothing or already present. Loading the same map twice therefore adds an alias
                ' such as "Follow Up" only once.
                Dim t() = entityManager.GetCustomEntityFieldDescriptors

                For i As Integer = 0 To t.Length - 1
                    Dim tmp As CustomEntityFieldDescriptor = CType(t(i), CustomEntityFieldDescriptor)
                    ' Check again for known field
                    If tmp.Alias Is Nothing = False AndAlso Not Me.gDgvCboField.Items.Contains(tmp.Alias) Then
                        Me.gDgvCboField.Items.Add(tmp.Alias)
                    End If
                Next

                'Import the excel data into a global dataset
                gDs = Me.getDataFromXLS(gStrExcelName, Me.cboSheetNames.Text.ToString)

                ' gDs is refilled from the restored file and sheet, but the rows come from the
                ' saved map rather than from FillDataGridView. The saved column names are not
                ' checked against the columns of gDs.
                Dim dr As DataRow
                For Each dr In dsXmlData.Tables.Item("ImportMapper").Rows ' load the rows for the mapper file.
                    Dim dgvRow As New DataGridViewRow

                    'dgvrow.Cells(0) is the first column of the grid, which is get to be excel fields
                    Dim dgvTextBoxCell As New DataGridViewTextBoxCell
                    dgvTextBoxCell.Value = dr.Item("Excel Fields").ToString
                    dgvRow.Cells.Add(dgvTextBoxCell)

                    'dgvrow.cells(1) is the 2nd column of the grid, which is the table type. ie: the custom table and company, contact, group
                    Dim dgvCboTable As New DataGridViewComboBoxCell
                    ' The table combo gets the same two items as in FillDataGridView, and the
                    ' saved table name is selected only if it equals one of them.
                    dgvCboTable.FlatStyle = FlatStyle.Flat
                    dgvCboTable.Items.Add(Me.cboACTTableName.Text.ToString)
                    dgvCboTable.Items.Add("Notes")
                    If dgvCboTable.Items.Contains(dr.Item("Table Name").ToString) Then
                        dgvCboTable.Value = dr.Item("Table Name").ToString
                    End If
                    dgvRow.Cells.Add(dgvCboTable)


                    'dgvrow.cells(2) is the 3nd column of the grid, which is the table filed. ie: the custom table and company, contact, group
                    Dim dgvCboField As New DataGridViewComboBoxCell
                    ' The field list is chosen by the saved table name text, not by the value that
                    ' was just set on the table cell.
                    If dr.Item("Table Name").ToString = "Contact" Then
                        dgvCboField = gDgvCboContacts.Clone
                        dgvCboField.Sorted = True
                        If dgvCboField.Items.Contains(dr.Item("Table Fields").ToString) Then
                            dgvCboField.Value = dr.Item("Table Fields").ToString
                        End If
                        dgvRow.Cells.Add(dgvCboField)
                        Me.DataGridView1.Rows.Insert(Me.DataGridView1.Rows.Count, dgvRow)
                    ElseIf dr.Item("Table Name").ToString = "Company" Then
                        'add the items to the combo box 
                        dgvCboField = gDgvCboCompanys.Clone
                        dgvCboField.Sorted = True
                        'assign the selected item

                        If dgvCboField.Items.Contains(dr.Item("Table Fields").ToString) Then
                            dgvCboField.Value = dr.Item("Table Fields").ToString
                        End If
                        'add the row
                        dgvRow.Cells.Add(dgvCboField)
                        'now add the row to the grid
                        Me.DataGridView1.Rows.Insert(Me.DataGridView1.Rows.Count, dgvRow)
                    ElseIf dr.Item("Table Name").ToString = "Group" Then
                        'add the items to the combo box 
                        dgvCboField = gDgvCboGroups.Clone
                        dgvCboField.Sorted = True
                        'assign the selected item

                        If dgvCboField.Items.Contains(dr.Item("Table Fields").ToString) Then
                            dgvCboField.Value = dr.Item("Table Fields").ToString
                        End If
                        'add the row
                        dgvRow.Cells.Add(dgvCboField)
                        'now add the row to the grid
                        Me.DataGridView1.Rows.Insert(Me.DataGridView1.Rows.Count, dgvRow)
                    Else
                        'if row is blank, skip it and go to the next row.
                        If dr.Item("Excel Fields").ToString = "" And dr.Item("Table Name").ToString = "" _
                            And dr.Item("Table Fields").ToString = "" Then
                            ' Only a row that is blank in all three columns is skipped. A row with
                            ' a field name but a blank table name falls through to the note field
                            ' list below.
                            GoTo nextone
                        End If
                        'add the items to the combo box
                        dgvCboField = gDgvCboField.Clone
                        dgvCboField.Sorted = True
                        'assign the selected item

                        If dgvCboField.Items.Contains(dr.Item("Table Fields").ToString) Then
                            dgvCboField.Value = dr.Item("Table Fields").ToString
                        End If
                        'add the row
                        dgvRow.Cells.Add(dgvCboField)
                        'now add the row to the grid
                        Me.DataGridView1.Rows.Insert(Me.DataGridView1.Rows.Count, dgvRow)
                    End If
nextone:
                Next
            End If
            ' True is also returned when the Excel file was missing and no rows were built.
            Return True

        Catch ex As Exception
            ' Unlike the other methods, this handler writes only to the optional log and does not
            ' call LogError; the caller learns of the failure only from the False result.
            If Me.LogFile Then Me.Log("--------------ERROR----------------------------------------------------")
            If Me.LogFile Then Me.Log(ex.Message)
            If Me.LogFile Then Me.Log(ex.StackTrace)
            If Me.LogFile Then Me.Log("-----------------------------------------------------------------------")

            Return False
        End Try
    End Function

End Class
