' Builds the import mapping screen: one grid row per source column, pairing it with a target table
' and a target field, plus loaders that record the chosen file and list its sheets or tables in
' cboSheetNames. LoadExcelFile, LoadXMLFile and LoadCSVFile each set gStrFileName and lblExcelFile
' and fill cboSheetNames, while getDataFromXML returns an XML file's contents as a DataSet.
' FillDataGridView reads gDs and gStrTableName and rebuilds the shared template cell gDgvCboField.
' It clones that template or gDgvCboContacts, gDgvCboCompanys, gDgvCboGroups or
' gDgvCboOpportunities into each row. ComboBox_Selected later clones the same templates to swap a
' row's field cell, so gDs and the templates must be filled before either runs.
Imports System.Xml
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes

Partial Public Class frmImporter
    Inherits System.Windows.Forms.Form

#Region "Private Data Members"
#End Region

    ''' <summary>
    ''' Rebuilds DataGridView1 with one row per column of the first table in gDs. Each row gets its
    ''' cells in grid column order: a read-only source column name, a table combo, and usually a
    ''' field combo; ComboBox_Selected later addresses these by the column names "Excel Fields" and
    ''' "Table Fields". Any exception is logged and swallowed, so the grid can be left holding only
    ''' the rows built before the failure.
    ''' </summary>
    Public Sub FillDataGridView()


        Try
            If LogFile = True Then Log("++++++++++++++++++++++++++++")
            If LogFile = True Then Log("FillDataGridView()")
            If LogFile = True Then Log("++++++++++++++++++++++++++++")
            ' Clearing first makes a repeated call replace the rows rather than append a second
            ' set.
            Me.DataGridView1.Rows.Clear()
            If LogFile = True Then Log("Me.DataGridView1.Rows.Clear()")
            If LogFile = True Then Log("Put current table into grid headers and set up drop down cells")

            If LogFile = True Then Log("============================")
            ' The custom table combo is used only while no table name has been set yet; once
            ' gStrTableName holds a value, later changes to cboCustomTableNames are not picked up
            ' here.
            If gStrTableName Is Nothing And Not cboCustomTableNames.Text = "" Then
                gStrTableName = cboCustomTableNames.Text
                If LogFile = True Then Log("gStrTableName: " & gStrTableName)
            End If
            If LogFile = True Then Log("============================")
            Dim strEntityName As String = gStrTableName

            If LogFile = True Then Log("Table Name: " & gStrTableName)
            If LogFile = True Then Log("Populate the global field combo box")
            If LogFile = True Then Log("============================")
            ' The manager for the named custom entity supplies both the entity name and its field
            ' descriptors used to build the target field list.
            Dim manager As CustomEntityManager(Of CustomSubEntityGallanex) = Classes.CustomSubEntity.GetEntityManager(HostFramework, strEntityName)

            ' gDgvCboField is a template that every custom-table row clones, so its item list is
            ' rebuilt here from the current entity. The blank first entry lets a column stay
            ' unmapped, and the ID entry is the entity name plus "ID", so an entity named
            ' "Projects" gives "ProjectsID".
            gDgvCboField.Items.Clear()
            gDgvCboField.Items.Add("")
            gDgvCboField.Items.Add(manager.ManagedEntity.Name & "ID")


            ' Only fields that have an alias and are not read-only become targets, and each is
            ' listed by its alias.
            For Each cefd As CustomEntityFieldDescriptor In manager.GetCustomEntityFieldDescriptors

                If Not (cefd.Alias Is Nothing) Then
                    If Not cefd.IsReadOnly Then
                        gDgvCboField.Items.Add(cefd.Alias)
                        If LogFile = True Then Log(cefd.Alias.ToString())
                    End If
                End If

            Next
            gDgvCboField.Sorted = True
            ' "Record Manager" is offered as a fixed extra target next to the entity's own fields.
            gDgvCboField.Items.Add("Record Manager")


            If LogFile = True Then Log("============================")
            ' The company template is marked sorted before any row clones it, so the cloned cells
            ' keep that setting.
            gDgvCboCompanys.Sorted = True

            If LogFile = True Then Log("loop thru imported columns.  Count: " & gDs.Tables.Item(0).Columns.Count.ToString)

            If LogFile = True Then Log("============================")

            ' Columns are visited in source order, and each yields exactly one grid row.
            For Each dc As DataColumn In gDs.Tables.Item(0).Columns



                Dim dr As New DataGridViewRow
                If LogFile = True Then Log("Set up new row: " & dc.ColumnName.ToString)
                If LogFile = True Then Log("Excel Fields")
                Dim ExcelFieldCboCell As New DataGridViewTextBoxCell
                ExcelFieldCboCell.Value = dc.ColumnName
                dr.Cells.Add(ExcelFieldCboCell)
                ' Read-only keeps the source column name fixed, since it identifies which imported
                ' column the row maps.
                ExcelFieldCboCell.ReadOnly = True

                If LogFile = True Then Log("Create table combo box with selected custom table & Act table")
                ' The table combo always holds two items: index 0 is the core table chosen in
                ' cboACTTableName and index 1 is the custom table; the branch below picks one by
                ' index.
                Dim TableCboCell As New DataGridViewComboBoxCell
                TableCboCell.FlatStyle = FlatStyle.Flat
                TableCboCell.Items.Add(cboACTTableName.Text.ToString)
                If LogFile = True Then Log("cboACTTableName.Text.ToString: " & cboACTTableName.Text.ToString)
                TableCboCell.Items.Add(cboCustomTableNames.Text.ToString)
                If LogFile = True Then Log("cboCustomTableNames.Text.ToString: " & cboCustomTableNames.Text.ToString)
                ' An exact match between the column name and a custom field alias (or the ID
                ' entry) selects the custom table and preselects that field. For example, a column
                ' "Budget" with a field alias "Budget" gives the custom table name and "Budget";
                ' any other column gets the core table and that table's template.
                If gDgvCboField.Items.Contains(dc.ColumnName) Then
                    If LogFile = True Then Log("Table name & Table fields. gDgvCboField.Items.Contains(dc.ColumnName)= True")
                    TableCboCell.Value = TableCboCell.Items.Item(1)
                    dr.Cells.Add(TableCboCell)
                    Dim tablefieldcb As New DataGridViewComboBoxCell
                    ' The New cell is replaced by the clone, so each row owns its own copy and
                    ' setting its Value leaves the template and other rows untouched.
                    tablefieldcb = gDgvCboField.Clone
                    tablefieldcb.Value = dc.ColumnName
                    dr.Cells.Add(tablefieldcb)
                Else
                    If LogFile = True Then Log("Table name & Table fields. gDgvCboField.Items.Contains(dc.ColumnName)= False")
                    TableCboCell.Value = TableCboCell.Items.Item(0)
                    dr.Cells.Add(TableCboCell)
                    ' The core table text chooses which template supplies the field choices; if it
                    ' matches none of the four names, no field cell is added and the row has only
                    ' two cells.
                    If cboACTTableName.Text = "Contact" Then
                        '--------------Contact display

                        If LogFile = True Then Log("Contact")
                        Dim ContactCboCell As New DataGridViewComboBoxCell
                        ContactCboCell = gDgvCboContacts.Clone
                        ' The field is preselected only when the template already has an item
                        ' equal to the column name; otherwise the cell starts empty for the user
                        ' to choose.
                        If ContactCboCell.Items.Contains(dc.ColumnName) Then
                            ContactCboCell.Value = dc.ColumnName
                            dr.Cells.Add(ContactCboCell)
                        Else
                            dr.Cells.Add(ContactCboCell)
                        End If
                        If dc.ColumnName = "Contact" Then
                        End If
                    ElseIf cboACTTableName.Text = "Company" Then
                        '--------------Company display

                        If LogFile = True Then Log("Company")
                        Dim CompanyCboCell As New DataGridViewComboBoxCell
                        CompanyCboCell = gDgvCboCompanys.Clone
                        If CompanyCboCell.Items.Contains(dc.ColumnName) Then
                            CompanyCboCell.Value = dc.ColumnName
                            dr.Cells.Add(CompanyCboCell)
                        Else
                            dr.Cells.Add(CompanyCboCell)
                        End If
                        If dc.ColumnName = "Company Name" Then
                        End If
                    ElseIf cboACTTableName.Text = "Group" Then
                        '--------------Group display


                        If LogFile = True Then Log("Group")
                        Dim groupCboCell As New DataGridViewComboBoxCell
                        groupCboCell = gDgvCboGroups.Clone
                        If groupCboCell.Items.Contains(dc.ColumnName) Then
                            groupCboCell.Value = dc.ColumnName
                            dr.Cells.Add(groupCboCell)
                        Else
                            dr.Cells.Add(groupCboCell)
                        End If
                        If dc.ColumnName = "Group Name" Then
                        End If
                    ElseIf cboACTTableName.Text = "Opportunity" Then
                        '--------------Opportunity display

                        If LogFile = True Then Log("Opportunity")
                        Dim opportunityCboCell As New DataGridViewComboBoxCell
                        opportunityCboCell = gDgvCboOpportunities.Clone
                        If opportunityCboCell.Items.Contains(dc.ColumnName) Then
                            opportunityCboCell.Value = dc.ColumnName
                            dr.Cells.Add(opportunityCboCell)
                        Else
                            dr.Cells.Add(opportunityCboCell)
                        End If
                        If dc.ColumnName = "Opportunity Name" Then
                        End If
                    End If

                End If
                ' Inserting at Rows.Count appends, so grid rows keep the source column order.
                Me.DataGridView1.Rows.Insert(Me.DataGridView1.Rows.Count, dr)
                If LogFile = True Then Log("----------------------------")

            Next
            If LogFile = True Then Log("============================")

        Catch ex As Exception
            If LogFile = True Then Log("--------------ERROR----------------------------------------------------")
            If LogFile = True Then Log(ex.Message)
            If LogFile = True Then Log(ex.StackTrace)
            If LogFile = True Then Log("-----------------------------------------------------------------------")
            LogError.Write(ex, "FillDataGridView")
        End Try
    End Sub
    ''' <summary>
    ''' Reads an XML file into a local DataSet and lists any table named Worksheet in cboSheetNames,
    ''' enabling the combo only when one is found. gDs is not changed here.
    ''' </summary>
    Public Sub LoadXMLFile(ByVal strFileName As String)
        Try
            Dim gDs2 As New DataSet
            ' Ignoring DTDs and clearing the resolver stops the reader from processing a DTD or
            ' fetching external resources while the file is read.
            Dim settings As New XmlReaderSettings With {.DtdProcessing = DtdProcessing.Ignore, .XmlResolver = Nothing}
            Using reader As XmlReader = XmlReader.Create(strFileName, settings)
                gDs2.ReadXml(reader)
            End Using
            Dim Savedatatable As Boolean = False
            Dim dt As DataTable
            cboSheetNames.Items.Clear()
            cboSheetNames.Text = ""
            For Each dt In gDs2.Tables
                ' Upper-casing both sides makes the match case-insensitive, so "worksheet" and
                ' "WORKSHEET" both qualify.
                If dt.TableName.ToUpper = "Worksheet".ToUpper Then
                    cboSheetNames.Items.Add(dt.TableName)
                    For Each dr As DataRelation In dt.ChildRelations

                        Dim ds As New DataSet

                        ds.Tables.Add(dr.ChildTable.Clone)


                        Dim close As String = " "
                    Next

                    Savedatatable = True
                End If
            Next
            ' When a Worksheet table was found, the combo is enabled and its first entry selected;
            ' otherwise the combo is disabled and keeps no items.
            If Savedatatable = True Then
                cboSheetNames.Enabled = True


                If cboSheetNames.Items.Count > 0 Then
                    cboSheetNames.SelectedIndex = 0
                Else
                    cboSheetNames.SelectedIndex = -1
                End If
            Else
                cboSheetNames.Enabled = False
            End If

            ' The file name and label change only after a successful read; on an exception they
            ' keep whatever file was loaded before.
            gStrFileName = strFileName

            lblExcelFile.Text = strFileName
        Catch ex As Exception
            If LogFile = True Then Log("--------------ERROR----------------------------------------------------")
            If LogFile = True Then Log(ex.Message)
            If LogFile = True Then Log(ex.StackTrace)
            If LogFile = True Then Log("-----------------------------------------------------------------------")
            LogError.Write(ex, "LoadExcelFile")
        End Try
    End Sub
    ''' <summary>
    ''' A CSV file is treated as a single sheet, so its path becomes the only combo entry. The file
    ''' itself is not opened, and the combo's Enabled state is left as it was.
    ''' </summary>
    Public Sub LoadCSVFile(ByVal strFileName As String)

        cboSheetNames.Items.Clear()
        cboSheetNames.Text = ""
        If LogFile = True Then Log("this code puts the file name in the combobox")
        If LogFile = True Then Log("============================")

        cboSheetNames.Items.Add(strFileName)

        gStrFileName = strFileName
        lblExcelFile.Text = strFileName
        If LogFile = True Then Log("============================")
        If LogFile = True Then Log("CboSheetNames.items.count: " & Me.cboSheetNames.Items.Count.ToString)
        ' Exactly one item was just added, so index 0 is what gets selected.
        If Me.cboSheetNames.Items.Count > 0 Then
            Me.cboSheetNames.SelectedIndex = 0
        Else
            Me.cboSheetNames.SelectedIndex = -1
        End If

    End Sub
    ''' <summary>
    ''' Opens the workbook through Excel COM automation only to list its worksheet names in
    ''' cboSheetNames. On any failure the combo is disabled and the stored file name and label are
    ''' cleared, so no failed file stays selected.
    ''' </summary>
    Public Sub LoadExcelFile(ByVal strFileName As String)

        Try
            ' The combo is enabled before the workbook is opened and is disabled again if opening
            ' fails.
            Me.cboSheetNames.Enabled = True
            If LogFile = True Then Log("++++++++++++++++++++++++++++")
            If LogFile = True Then Log("LoadExcelFile()")
            If LogFile = True Then Log("++++++++++++++++++++++++++++")

            Me.gStrFileName = strFileName
            lblExcelFile.Text = strFileName
            If LogFile = True Then Log("strFileName: " & Me.gStrFileName)

            cboSheetNames.Items.Clear()
            cboSheetNames.Text = ""
            If LogFile = True Then Log("Beginning of Create Excel Object")
            Dim xlWorkSheet1 As Microsoft.Office.Interop.Excel.Worksheet = Nothing

            Dim gStrFileName As String = ""
            ' CreateObject starts Excel through COM late binding; if it cannot be started, the
            ' exception goes to the Catch below.
            Dim xlApp As Microsoft.Office.Interop.Excel.Application = CreateObject("Excel.Application")
            Dim xlWorkBook As Microsoft.Office.Interop.Excel.Workbook
            xlWorkBook = xlApp.Workbooks.Open(strFileName)
            If LogFile = True Then Log("End of Create Excel Object")
            If LogFile = True Then Log("this code gets the names off all the worksheets and adds them to the combobox")
            If LogFile = True Then Log("============================")
            ' Worksheets are enumerated in workbook order, so the combo lists them in that order
            ' and index 0 is the first sheet.
            For Each xlWorkSheet As Microsoft.Office.Interop.Excel.Worksheet In xlWorkBook.Worksheets
                cboSheetNames.Items.Add(xlWorkSheet.Name)
                If LogFile = True Then Log("Work sheet name: " & xlWorkSheet.Name)

            Next
            If LogFile = True Then Log("============================")
            If LogFile = True Then Log("CboSheetNames.items.count: " & Me.cboSheetNames.Items.Count.ToString)
            If Me.cboSheetNames.Items.Count > 0 Then
                Me.cboSheetNames.SelectedIndex = 0
            Else
                Me.cboSheetNames.SelectedIndex = -1
            End If
            ' Quit ends the automation instance once the names have been copied into the combo.
            xlApp.Quit()
        Catch ex As Exception
            ' Resetting these three together keeps the UI from showing a file that could not be
            ' opened.
            Me.cboSheetNames.Enabled = False
            Me.gStrFileName = String.Empty
            lblExcelFile.Text = ""
            If LogFile = True Then Log("--------------ERROR----------------------------------------------------")
            If LogFile = True Then Log(ex.Message)
            If LogFile = True Then Log(ex.StackTrace)
            If LogFile = True Then Log("-----------------------------------------------------------------------")
            LogError.Write(ex, "LoadExcelFile")
        End Try

    End Sub
    ''' <summary>
    ''' Runs when a table combo is chosen in the grid. It replaces the current row's Table Fields
    ''' cell with a fresh clone of the template that matches the chosen text: Contact, Company or
    ''' Group, with any other text, such as the custom table name, using gDgvCboField. Replacing the
    ''' cell drops any field already picked in that row.
    ''' </summary>
    Public Sub ComboBox_Selected(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If LogFile = True Then Log("++++++++++++++++++++++++++++")
            If LogFile = True Then Log("ComboBox_Selected")
            If LogFile = True Then Log("++++++++++++++++++++++++++++")
            ' sender is assigned to a ComboBox through an implicit conversion, so a sender of
            ' another type fails here and is handled by the outer Catch.
            Dim cb As ComboBox = sender

            If cb.Text = "Contact" Then


                Dim contactcombobox As New DataGridViewComboBoxCell
                contactcombobox = gDgvCboContacts.Clone
                contactcombobox.Sorted = True
                ' The field is preselected only when the row's Excel Fields value equals a
                ' template item exactly, the same rule FillDataGridView uses.
                If contactcombobox.Items.Contains(DataGridView1("Excel Fields", DataGridView1.CurrentCell.RowIndex).Value) Then
                    contactcombobox.Value = DataGridView1("Excel Fields", DataGridView1.CurrentCell.RowIndex).Value
                End If
                ' Only the cell assignment is guarded here; in this branch a failure is just
                ' logged, while the other branches also show it in a message box.
                Try
                    DataGridView1("Table Fields", DataGridView1.CurrentCell.RowIndex) = contactcombobox
                Catch ex As Exception
                    If LogFile = True Then Log("--------------ERROR----------------------------------------------------")
                    If LogFile = True Then Log(ex.Message)
                    If LogFile = True Then Log(ex.StackTrace)
                    If LogFile = True Then Log("-----------------------------------------------------------------------")
                End Try

            ElseIf cb.Text = "Company" Then

                Dim companycombobox As New DataGridViewComboBoxCell
                companycombobox = gDgvCboCompanys.Clone
                companycombobox.Sorted = True
                Try
                    If companycombobox.Items.Contains(DataGridView1("Excel Fields", DataGridView1.CurrentCell.RowIndex).Value) Then
                        companycombobox.Value = DataGridView1("Excel Fields", DataGridView1.CurrentCell.RowIndex).Value
                    End If
                    DataGridView1("Table Fields", DataGridView1.CurrentCell.RowIndex) = companycombobox
                Catch ex As Exception
                    If LogFile = True Then Log("--------------ERROR----------------------------------------------------")
                    If LogFile = True Then Log(ex.Message)
                    If LogFile = True Then Log(ex.StackTrace)
                    If LogFile = True Then Log("-----------------------------------------------------------------------")
                    MessageBox.Show(ex.ToString)
                End Try
            ElseIf cb.Text = "Group" Then

                Dim groupcombobox As New DataGridViewComboBoxCell
                ' Unlike the other branches, the group clone is not set to sorted, so it keeps the
                ' template's order.
                groupcombobox = gDgvCboGroups.Clone
                Try
                    If groupcombobox.Items.Contains(DataGridView1("Excel Fields", DataGridView1.CurrentCell.RowIndex).Value) Then
                        groupcombobox.Value = DataGridView1("Excel Fields", DataGridView1.CurrentCell.RowIndex).Value
                    End If
                    DataGridView1("Table Fields", DataGridView1.CurrentCell.RowIndex) = groupcombobox
                Catch ex As Exception
                    If LogFile = True Then Log("--------------ERROR----------------------------------------------------")
                    If LogFile = True Then Log(ex.Message)
                    If LogFile = True Then Log(ex.StackTrace)
                    If LogFile = True Then Log("-----------------------------------------------------------------------")
                    MessageBox.Show(ex.ToString)
                End Try
            Else


                Dim fieldcombobox As New DataGridViewComboBoxCell
                fieldcombobox = gDgvCboField.Clone
                fieldcombobox.Sorted = True
                Try
                    If fieldcombobox.Items.Contains(DataGridView1("Excel Fields", DataGridView1.CurrentCell.RowIndex).Value) Then
                        fieldcombobox.Value = DataGridView1("Excel Fields", DataGridView1.CurrentCell.RowIndex).Value
                    End If
                    DataGridView1("Table Fields", DataGridView1.CurrentCell.RowIndex) = fieldcombobox

                Catch ex As Exception
                    If LogFile = True Then Log("--------------ERROR----------------------------------------------------")
                    If LogFile = True Then Log(ex.Message)
                    If LogFile = True Then Log(ex.StackTrace)
                    If LogFile = True Then Log("-----------------------------------------------------------------------")
                    MessageBox.Show(ex.ToString)
                End Try


            End If
        Catch ex As Exception
            If LogFile = True Then Log("--------------ERROR----------------------------------------------------")
            If LogFile = True Then Log(ex.Message)
            If LogFile = True Then Log(ex.StackTrace)
            If LogFile = True Then Log("-----------------------------------------------------------------------")
            LogError.Write(ex, "ComboBox_Selected")
        End Try

    End Sub
    ''' <summary>
    ''' Reads an XML file into a new DataSet, showing lblLoadingfile while it works. A failed read
    ''' is logged by the inner Catch and the empty DataSet is still returned; Nothing is returned
    ''' only when the outer Catch runs.
    ''' </summary>
    Private Function getDataFromXML(ByVal strFilePath As String) As DataSet
        Try
            If LogFile = True Then Log("++++++++++++++++++++++++++++")
            If LogFile = True Then Log("getDataFromXML")
            If LogFile = True Then Log("++++++++++++++++++++++++++++")
            If LogFile = True Then Log("strFilePath(passed): " & strFilePath)
            Me.lblLoadingfile.Text = "Loading XML file." & "Please wait..."
            Me.lblLoadingfile.Visible = True
            Dim dsToReturn As New DataSet
            Try
                ' The reader uses the same settings as LoadXMLFile, so DTDs are ignored and no
                ' external resources are resolved.
                Dim settings As New XmlReaderSettings With {.DtdProcessing = DtdProcessing.Ignore, .XmlResolver = Nothing}
                Using reader As XmlReader = XmlReader.Create(strFilePath, settings)
                    dsToReturn.ReadXml(reader)
                End Using
                If LogFile = True Then Log("DataSet filled")
            Catch ex As Exception
                If LogFile = True Then Log("--------------ERROR----------------------------------------------------")
                If LogFile = True Then Log(ex.Message)
                If LogFile = True Then Log(ex.StackTrace)
                If LogFile = True Then Log("-----------------------------------------------------------------------")
                LogError.Write(ex, "getDataFromXML:ReadXml")
            End Try

            ' A DataSet with no tables here means the read failed, so callers must check
            ' Tables.Count as well as Nothing.
            Return dsToReturn
        Catch ex As Exception
            If LogFile = True Then Log("--------------ERROR----------------------------------------------------")
            If LogFile = True Then Log(ex.Message)
            If LogFile = True Then Log(ex.StackTrace)
            If LogFile = True Then Log("-----------------------------------------------------------------------")
            LogError.Write(ex, "getDataFromXML")
            MessageBox.Show(ex.Message, "Import", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return Nothing
        Finally
            ' Finally hides the label on every path, including after either Return.
            Me.lblLoadingfile.Visible = False
        End Try
    End Function
End Class
