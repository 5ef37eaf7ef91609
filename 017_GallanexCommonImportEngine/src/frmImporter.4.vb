' Runs an import wizard that maps the columns of a chosen Excel, CSV or XML file onto fields of
' Act framework entities. On load it builds a four-column mapping grid and fills template combo
' cells with the field names each entity exposes. Picking a file routes it by extension to a
' loader and then to a validate function, which switches the wizard's Next button on or off.
' Changing a row's table swaps in a clone of that table's field list. The mapping can be saved to
' XML or loaded back through loadMap. State such as gStrFileName, gStrFileExt, gDs and the
' gDgvCbo* template cells is held in class-level fields that the handlers share.
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.Framework.TrackedEntities
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.Groups
Imports Act.Framework.MutableEntities
Imports System.IO

Imports Act.Shared
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators

Partial Public Class frmImporter
  Inherits System.Windows.Forms.Form

#Region "Private Variables(s)"

  'Declaration of the DataGridView Cells of either type


#End Region

#Region "Event(s)"

  ''' <summary>
  ''' Prepares the form in a fixed order: styles the template cells, fills the table list, adds the
  ''' grid columns, then loads the field lists. An exception is logged and swallowed, so the form
  ''' still opens with whatever had been built before the failure.
  ''' </summary>
  Private Sub frmSelectEvent_Load(ByVal sender As System.Object, _
                                  ByVal e As System.EventArgs) Handles MyBase.Load
    Try
      ' Flat style and a 300-pixel drop-down are set on the template cells so the cells cloned
      ' from them in DataGridView1_CellValueChanged take the same look.
      gDgvCboTable.FlatStyle = FlatStyle.Flat
      gDgvCboField.FlatStyle = FlatStyle.Flat
      gDgvCboContacts.FlatStyle = FlatStyle.Flat
      gDgvCboCompanys.FlatStyle = FlatStyle.Flat
      gDgvCboGroups.FlatStyle = FlatStyle.Flat
      gDgvCboOpportunities.FlatStyle = FlatStyle.Flat
      gDgvCboTable.DropDownWidth = 300
      gDgvCboField.DropDownWidth = 300
      gDgvCboContacts.DropDownWidth = 300
      gDgvCboCompanys.DropDownWidth = 300
      gDgvCboGroups.DropDownWidth = 300
      gDgvCboOpportunities.DropDownWidth = 300

      ' Enum members are added as objects, so the combo shows their names and
      ' cboACTTableName.Text, which btnSaveMapping_Click writes out, holds that name, e.g.
      ' "Contact".
      cboACTTableName.Items.Add(GallanexEnumorators.ParentEntity.Contact)
      cboACTTableName.Items.Add(GallanexEnumorators.ParentEntity.Company)
      cboACTTableName.Items.Add(GallanexEnumorators.ParentEntity.Group)
      cboACTTableName.Items.Add(GallanexEnumorators.ParentEntity.Opportunity)


      ' Columns are added in a fixed order: 0 Excel Fields, 1 Table Name, 2 Table Fields, 3 Key.
      ' btnSaveMapping_Click copies cells by these indexes and DataGridView1_CellValueChanged
      ' reacts to index 1, so reordering columns breaks both. The names are also used as indexers,
      ' as in DataGridView1("Table Fields", row).
      Dim newGridColum As New DataGridViewColumn
      With newGridColum
        .CellTemplate = gDgvCboExcel
        .Name = "Excel Fields"
        .Width = 200
      End With
      DataGridView1.Columns.Add(newGridColum)

      newGridColum = New DataGridViewColumn
      With newGridColum
        .CellTemplate = gDgvCboTable
        .Name = "Table Name"
        .Width = 133
      End With
      DataGridView1.Columns.Add(newGridColum)

      newGridColum = New DataGridViewColumn
      With newGridColum
        .CellTemplate = gDgvCboField
        .Name = "Table Fields"
        .Width = 200
      End With
      DataGridView1.Columns.Add(newGridColum)

      newGridColum = New DataGridViewCheckBoxColumn
      With newGridColum
        .CellTemplate = gDgvCboKeyField
        .Name = "Key"
        .Width = 75
      End With
      DataGridView1.Columns.Add(newGridColum)

      ' Each entity list gets a blank entry, so a row can stay unmapped, plus an ID pseudo-field,
      ' before the descriptor display names. Sorted = True then orders the whole list
      ' alphabetically, which puts the blank entry first.
      gDgvCboContacts.Items.Add("")
      gDgvCboContacts.Items.Add("CONTACTID")

      For Each oFieldDescriptor As ContactFieldDescriptor In _
        Me.HostFramework.Contacts.GetContactFieldDescriptors()
        gDgvCboContacts.Items.Add(oFieldDescriptor.DisplayName.ToString)
      Next

      gDgvCboContacts.Sorted = True

      gDgvCboCompanys.Items.Add("")
      gDgvCboCompanys.Items.Add("COMPANYID")

      For Each oFieldDescriptor As CompanyFieldDescriptor In _
        Me.HostFramework.Companies.GetCompanyFieldDescriptors
        gDgvCboCompanys.Items.Add(oFieldDescriptor.DisplayName.ToString)
      Next

      gDgvCboCompanys.Sorted = True

      gDgvCboGroups.Items.Add("")
      gDgvCboGroups.Items.Add("GROUPID")

      For Each oFieldDescriptor As GroupFieldDescriptor In _
        Me.HostFramework.Groups.GetGroupFieldDescriptors
        gDgvCboGroups.Items.Add(oFieldDescriptor.DisplayName.ToString)
      Next

      gDgvCboGroups.Sorted = True

      gDgvCboOpportunities.Items.Add("")
      gDgvCboOpportunities.Items.Add("OPPORTUNITYID")

      ' Opportunity fields come from the mutable-entity descriptors, so the loop variable is typed
      ' as MutableEntityFieldDescriptor.
      For Each oFieldDescriptor As MutableEntityFieldDescriptor In _
        Me.HostFramework.Opportunities.GetMutableEntityFieldDescriptors
        gDgvCboOpportunities.Items.Add(oFieldDescriptor.DisplayName.ToString)
      Next

      gDgvCboOpportunities.Sorted = True
      Dim strEnt As String

      ' Every custom sub-entity name goes into the grid's table template. The four listed internal
      ' names are kept out of cboCustomTableNames only, so they still appear in the grid's Table
      ' Name drop-down.
      For Each ent As CustomEntityDescriptor In Me.HostFramework.CustomEntities.GetCustomSubEntities
        strEnt = ent.Name.ToString
        strEnt = ent.Name.ToString

        If Not strEnt = "TOOLKITEXTENDED_OPPORTUN" _
        And Not strEnt = "GALLANEX_RELATION" _
        And Not strEnt = "TOOLKITEXTENDED_ACTIVITY" _
        And Not strEnt = "TOOLKITEXTENDED_ACTV" Then
          cboCustomTableNames.Items.Add(ent.Name.ToString)
        End If
        gDgvCboTable.Items.Add(strEnt)

      Next

    Catch ex As Exception
      ' The error pattern used throughout: when LogFile is set, the message and stack trace go to
      ' Log between separator lines. LogError.Write records the exception every time, tagged with
      ' a method label.
      If LogFile Then Log("--------------ERROR----------------------------------------------------")
      If LogFile Then Log(ex.Message)
      If LogFile Then Log(ex.StackTrace)
      If LogFile Then Log("-----------------------------------------------------------------------")
      Gallanex.Common.Utilities.LogError.Write(ex, "frmSelectEvent_Load")
    End Try
  End Sub


  ''' <summary>
  ''' Opens a picker starting in the user's Documents folder. The loader is chosen from the
  ''' extension of the picked name, not the filter index: .xml goes to LoadXMLFile, .csv to
  ''' LoadCSVFile, and any other name, including .xls, .xlsx or anything under All files, goes to
  ''' LoadExcelFile. Cancelling changes nothing.
  ''' </summary>
  Private Sub btnExcelPicker_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExcelPicker.Click

    Try

      Dim strFilePath As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
      Dim myBrowser As New OpenFileDialog
      myBrowser.Filter = "Excel (*.xls)|*.xls|Excel 2007 (*.xlsx)|*.xlsx|XML (*.xml)|*.xml|Comma Delimited (*.csv)|*.csv|All files (*.*)|*.*"
      myBrowser.InitialDirectory = strFilePath
      Dim result As DialogResult = myBrowser.ShowDialog
      If result = System.Windows.Forms.DialogResult.OK Then
        ' GetExtension keeps the leading dot and the case, e.g. "C:\data\List.XLSX" gives ".XLSX".
        gStrFileExt = System.IO.Path.GetExtension(myBrowser.FileName)

        If myBrowser.FileName.ToUpper.EndsWith(".XML") Then
          LoadXMLFile(myBrowser.FileName)
          ' The validators check gStrFileName, not myBrowser.FileName, so they test whatever file
          ' the loader recorded there.
          WizXML_validate(True)
        ElseIf myBrowser.FileName.ToUpper.EndsWith(".CSV") Then
          LoadCSVFile(myBrowser.FileName)
          ' CSV files go through the Excel validator too, so Next is enabled only once
          ' cboSheetNames also has a selection.
          WizExcel_validate(True)
        Else
          LoadExcelFile(myBrowser.FileName)
          WizExcel_validate(True)
        End If

      End If

    Catch ex As Exception
      If LogFile Then Log("--------------ERROR----------------------------------------------------")
      If LogFile Then Log(ex.Message)
      If LogFile Then Log(ex.StackTrace)
      If LogFile Then Log("-----------------------------------------------------------------------")
      Gallanex.Common.Utilities.LogError.Write(ex, "ImportExcelFile")
    End Try
  End Sub

  ''' <summary>
  ''' Re-running validation when the sheet changes is what turns Next on after the user picks a
  ''' sheet. Passing True means a failing check shows its message box again.
  ''' </summary>
  Private Sub cboSheetNames_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboSheetNames.SelectedIndexChanged
    WizExcel_validate(True)
  End Sub

  Private Sub OpenAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

  End Sub

  ''' <summary>
  ''' Re-reads gStrFileName into gDs using the reader that matches its extension, compared in upper
  ''' case. For both Excel formats the selected sheet name is passed, and then the grid is rebuilt.
  ''' If no extension matches, gDs is left as it was but FillDataGridView still runs.
  ''' </summary>
  Private Sub chkHeader_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Try

      If gStrFileName.ToUpper.EndsWith(".XML") Then
        gDs = getDataFromXML(gStrFileName)
      ElseIf gStrFileName.ToUpper.EndsWith(".XLSX") Then
        gDs = getDataFromXLSX(gStrFileName, cboSheetNames.Text.ToString)
      ElseIf gStrFileName.ToUpper.EndsWith(".XLS") Then
        gDs = getDataFromXLS(gStrFileName, cboSheetNames.Text.ToString)
      ElseIf gStrFileName.ToUpper.EndsWith(".CSV") Then
        gDs = getDataFromCSV(gStrFileName)
      End If

      FillDataGridView()

    Catch ex As Exception
      If LogFile Then Log("--------------ERROR----------------------------------------------------")
      If LogFile Then Log(ex.Message)
      If LogFile Then Log(ex.StackTrace)
      If LogFile Then Log("-----------------------------------------------------------------------")
      Gallanex.Common.Utilities.LogError.Write(ex, "chkHeader_CheckedChanged")
    End Try

  End Sub

  Private Sub btnResetMapping_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnResetMapping.Click
    ' Reset simply reruns FillDataGridView, the same step that follows a reload of the source
    ' data.
    FillDataGridView()
  End Sub

  ''' <summary>
  ''' Loads a saved mapping file. Cancelling leaves the grid untouched. On OK the rows are cleared
  ''' before loadMap runs, so if loadMap fails the grid can be left empty or only partly filled.
  ''' That failure is logged under its own inner label.
  ''' </summary>
  Private Sub btnImportMapping_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImportMapping.Click

    Try
      Dim myBrowser As New OpenFileDialog

      myBrowser.Filter = "XML Files (*.xml)|*.xml|All Files (*.*)|*.*"
      myBrowser.FilterIndex = 0
      myBrowser.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Personal)

      If myBrowser.ShowDialog = Windows.Forms.DialogResult.OK Then

        Try
          DataGridView1.Rows.Clear()
          loadMap(myBrowser.FileName)


        Catch ex As Exception
          If LogFile Then Log("--------------ERROR----------------------------------------------------")
          If LogFile Then Log(ex.Message)
          If LogFile Then Log(ex.StackTrace)
          If LogFile Then Log("-----------------------------------------------------------------------")
          Dim strEx As String = ex.ToString
          Gallanex.Common.Utilities.LogError.Write(ex, "btnImportMapping_ClickInner")

        End Try

      End If

    Catch ex As Exception
      If LogFile Then Log("--------------ERROR----------------------------------------------------")
      If LogFile Then Log(ex.Message)
      If LogFile Then Log(ex.StackTrace)
      If LogFile Then Log("-----------------------------------------------------------------------")
      Gallanex.Common.Utilities.LogError.Write(ex, "btnImportMapping_Click")
    End Try


  End Sub

  Private Sub btnLoadMapNoExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoadMapNoExcel.Click

  End Sub

  ''' <summary>
  ''' Writes the mapping as a DataSet with two tables. ImportMapper holds one row per grid row with
  ''' its four cell values. TableMapper holds one row with the selected table, custom table, source
  ''' file path, sheet name and header flag. The dialog is shown outside the Try, so only failures
  ''' after OK are logged.
  ''' </summary>
  Private Sub btnSaveMapping_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveMapping.Click
    Dim sfd As New SaveFileDialog
    sfd.Filter = "XML files (*.xml)|"
    sfd.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Personal)

    If sfd.ShowDialog = Windows.Forms.DialogResult.OK Then
      Try
        'Create a DataSet to write your DataTables to
        Dim dsMap As New DataSet()

        'Create a DataTable called "ImportMapper"
        Dim dtTable As New DataTable("ImportMapper")

        'Fill in the columns required
        dtTable.Columns.Add("Excel Fields", Type.GetType("System.String"))
        dtTable.Columns.Add("Table Name", Type.GetType("System.String"))
        dtTable.Columns.Add("Table Fields", Type.GetType("System.String"))
        dtTable.Columns.Add("Key", Type.GetType("System.String"))

        dsMap.Tables.Add(dtTable)

        'Create the row for the dataset
        Dim row As DataRow
        ' Cells are copied by position, in the column order set up in frmSelectEvent_Load, into
        ' the four string columns.
        For Each gridRow As DataGridViewRow In DataGridView1.Rows
          row = Nothing
          row = dtTable.NewRow

          row(0) = gridRow.Cells(0).Value
          row(1) = gridRow.Cells(1).Value
          row(2) = gridRow.Cells(2).Value
          row(3) = gridRow.Cells(3).Value

          dsMap.Tables("ImportMapper").Rows.Add(row)
        Next


        'Create a DataTable called "TableMapper"
        Dim dtTableMap As New DataTable("TableMapper")

        'Fill in the columns required for the table mapping
        dtTableMap.Columns.Add("ActTable", Type.GetType("System.String"))
        dtTableMap.Columns.Add("CustomTable", Type.GetType("System.String"))
        dtTableMap.Columns.Add("ExcelFile", Type.GetType("System.String"))
        dtTableMap.Columns.Add("SheetName", Type.GetType("System.String"))
        dtTableMap.Columns.Add("HeaderFirstRow", Type.GetType("System.String"))

        dsMap.Tables.Add(dtTableMap)

        'Create the row for the 2nd table
        Dim row2 As DataRow = dtTableMap.NewRow
        row2(0) = cboACTTableName.Text
        row2(1) = cboCustomTableNames.Text
        row2(2) = gStrFileName
        row2(3) = cboSheetNames.Text
        ' The checkbox state is stored as the text "True" or "False" because every TableMapper
        ' column is a String.
        row2(4) = IIf(chkHeader.Checked = True, "True", "False")

        dsMap.Tables("TableMapper").Rows.Add(row2)

        'Write the XML
        dsMap.WriteXml(sfd.FileName + IIf(sfd.FileName.ToUpper.EndsWith(".XML"), "", ".xml"))

      Catch ex As Exception
        If LogFile Then Log("--------------ERROR----------------------------------------------------")
        If LogFile Then Log(ex.Message)
        If LogFile Then Log(ex.StackTrace)
        If LogFile Then Log("-----------------------------------------------------------------------")
        Dim strEx As String = ex.ToString
        Gallanex.Common.Utilities.LogError.Write(ex, "btnSaveMapping_Click")
      End Try
    End If


  End Sub


  Private Sub ComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles DataGridView1.EditingControlShowing
    Try


    Catch ex As Exception
      If LogFile Then Log("--------------ERROR----------------------------------------------------")
      If LogFile Then Log(ex.Message)
      If LogFile Then Log(ex.StackTrace)
      If LogFile Then Log("-----------------------------------------------------------------------")
      Gallanex.Common.Utilities.LogError.Write(ex, "ComboBox_SelectedIndexChanged")
    End Try
  End Sub

  ''' <summary>
  ''' Runs when any cell value changes, but acts only when the current cell is in column 1 (Table
  ''' Name). It uses CurrentCellAddress rather than e. The row's Table Fields cell is then replaced
  ''' by a fresh clone of a field-list template: "Contact", "Company" and "Group" pick their own
  ''' lists, and any other table name gets gDgvCboField.
  ''' </summary>
  Private Sub DataGridView1_CellValueChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellValueChanged
    Try

      If CType(sender, DataGridView).CurrentCellAddress.X = 1 Then
        ' The table name is taken from the first selected cell. A cell with no value gives
        ' Nothing, and in that case the row is left alone.
        Dim strTableName As String = CStr(CType(sender, DataGridView).SelectedCells(0).Value)

        If Not strTableName Is Nothing Then

          If strTableName = "Contact" Then
            Dim dgvCboContacts As New DataGridViewComboBoxCell
            ' Cloning gives each row its own combo cell instead of placing the shared template
            ' cell itself in the grid.
            dgvCboContacts = CType(gDgvCboContacts.Clone, DataGridViewComboBoxCell)
            dgvCboContacts.Sorted = True
            ' If the row's Excel column name is also an item of the list, it is preselected. For
            ' example, an Excel header "CONTACTID" under Contact maps straight to CONTACTID.
            If dgvCboContacts.Items.Contains(DataGridView1("Excel Fields", DataGridView1.CurrentCell.RowIndex).Value) Then dgvCboContacts.Value = DataGridView1("Excel Fields", DataGridView1.CurrentCell.RowIndex).Value
            Try
              ' In this branch a failed cell swap is only logged. The Company, Group and default
              ' branches also show the exception text in a message box.
              DataGridView1("Table Fields", DataGridView1.CurrentCell.RowIndex) = dgvCboContacts
            Catch ex As Exception
              If LogFile Then Log("--------------ERROR----------------------------------------------------")
              If LogFile Then Log(ex.Message)
              If LogFile Then Log(ex.StackTrace)
              If LogFile Then Log("-----------------------------------------------------------------------")
            End Try

          ElseIf strTableName = "Company" Then
            Dim dgvCboCompanys As New DataGridViewComboBoxCell
            dgvCboCompanys = CType(gDgvCboCompanys.Clone, DataGridViewComboBoxCell)
            dgvCboCompanys.Sorted = True
            Try
              If dgvCboCompanys.Items.Contains(DataGridView1("Excel Fields", DataGridView1.CurrentCell.RowIndex).Value) Then dgvCboCompanys.Value = DataGridView1("Excel Fields", DataGridView1.CurrentCell.RowIndex).Value
              DataGridView1("Table Fields", DataGridView1.CurrentCell.RowIndex) = dgvCboCompanys
            Catch ex As Exception
              If LogFile Then Log("--------------ERROR----------------------------------------------------")
              If LogFile Then Log(ex.Message)
              If LogFile Then Log(ex.StackTrace)
              If LogFile Then Log("-----------------------------------------------------------------------")
              MessageBox.Show(ex.ToString)
            End Try

          ElseIf strTableName = "Group" Then
            Dim dgvCboGroups As New DataGridViewComboBoxCell
            dgvCboGroups = CType(gDgvCboGroups.Clone, DataGridViewComboBoxCell)
            Try
              If dgvCboGroups.Items.Contains(DataGridView1("Excel Fields", DataGridView1.CurrentCell.RowIndex).Value) Then dgvCboGroups.Value = DataGridView1("Excel Fields", DataGridView1.CurrentCell.RowIndex).Value
              DataGridView1("Table Fields", DataGridView1.CurrentCell.RowIndex) = dgvCboGroups
            Catch ex As Exception
              If LogFile Then Log("--------------ERROR----------------------------------------------------")
              If LogFile Then Log(ex.Message)
              If LogFile Then Log(ex.StackTrace)
              If LogFile Then Log("-----------------------------------------------------------------------")
              MessageBox.Show(ex.ToString)
            End Try

          Else
            Dim dgvCboField As New DataGridViewComboBoxCell
            dgvCboField = CType(gDgvCboField.Clone, DataGridViewComboBoxCell)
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
      Gallanex.Common.Utilities.LogError.Write(ex, "ComboBox_SelectedIndexChanged")
    End Try
  End Sub

#End Region

#Region "Functions"

  ''' <summary>
  ''' Checks only that gStrFileName exists, and drives the Next button of the wizExcel page. After a
  ''' logged exception it falls through without a Return, so it yields False, the Boolean default,
  ''' and leaves the button as it was.
  ''' </summary>
  Private Function WizXML_validate(ByVal DisplayMessages As Boolean) As Boolean
    Try

      If Not File.Exists(gStrFileName) Then

        If DisplayMessages Then
          MessageBox.Show( _
          "Please locate an XML file to import.", _
          "Gallanex.UI.Impact.v5", _
          MessageBoxButtons.OK, _
          MessageBoxIcon.Exclamation)
        End If

        Me.wizExcel.NextButtonEnabled = DevComponents.DotNetBar.eWizardButtonState.False
        Return False
      End If

      Me.wizExcel.NextButtonEnabled = DevComponents.DotNetBar.eWizardButtonState.True
      Return True

    Catch ex As Exception
      If LogFile Then Log("--------------ERROR----------------------------------------------------")
      If LogFile Then Log(ex.Message)
      If LogFile Then Log(ex.StackTrace)
      If LogFile Then Log("-----------------------------------------------------------------------")
      Gallanex.Common.Utilities.LogError.Write(ex, "WizExcel_validate")
    End Try
  End Function

  ''' <summary>
  ''' Two checks run in order: first that the file exists, then that a sheet is selected. For
  ''' example, if the file exists but SelectedIndex is -1, it shows the sheet message, disables
  ''' Next, focuses the sheet list and returns False. An exception is logged and gives the default
  ''' False.
  ''' </summary>
  Private Function WizExcel_validate(ByVal DisplayMessages As Boolean) As Boolean
    Try

      If Not File.Exists(gStrFileName) Then

        If DisplayMessages Then
          MessageBox.Show( _
          "Please locate an excel file to import.", _
          "Gallanex.UI.Impact.v5", _
          MessageBoxButtons.OK, _
          MessageBoxIcon.Exclamation)
        End If

        Me.wizExcel.NextButtonEnabled = DevComponents.DotNetBar.eWizardButtonState.False
        Return False
      End If


      If (cboSheetNames.SelectedIndex = -1) And File.Exists(gStrFileName) Then

        If DisplayMessages Then
          MessageBox.Show( _
          "Please select the sheet from the excel file.", _
          "Gallanex.UI.Impact.v5", _
          MessageBoxButtons.OK, _
          MessageBoxIcon.Exclamation)
        End If

        Me.wizExcel.NextButtonEnabled = DevComponents.DotNetBar.eWizardButtonState.False
        cboSheetNames.Focus()
        Return False
      End If

      Me.wizExcel.NextButtonEnabled = DevComponents.DotNetBar.eWizardButtonState.True
      Return True

    Catch ex As Exception
      If LogFile Then Log("--------------ERROR----------------------------------------------------")
      If LogFile Then Log(ex.Message)
      If LogFile Then Log(ex.StackTrace)
      If LogFile Then Log("-----------------------------------------------------------------------")
      Gallanex.Common.Utilities.LogError.Write(ex, "WizExcel_validate")
    End Try
  End Function

  ''' <summary>
  ''' Checks the Act table first, then the custom table. A missing custom table opens its drop-down
  ''' without any message. Only the success path sets wizTables.NextButtonEnabled, so both failure
  ''' paths leave that button in its previous state.
  ''' </summary>
  Private Function WizTables_validate(ByVal DisplayMessages As Boolean) As Boolean
    Try

      If (cboACTTableName.SelectedIndex = -1) Then

        If DisplayMessages Then
          MessageBox.Show( _
          "Please select the 'ACT Table' from the list.", _
          "Gallanex.UI.Impact.v5", _
          MessageBoxButtons.OK, _
          MessageBoxIcon.Exclamation)
        End If

        cboACTTableName.Focus()

        Return False
      ElseIf (cboCustomTableNames.SelectedIndex = -1) Then

        cboCustomTableNames.DroppedDown = True
        cboCustomTableNames.Focus()

        Return False
      End If

      Me.wizTables.NextButtonEnabled = DevComponents.DotNetBar.eWizardButtonState.True
      Return True

    Catch ex As Exception
      If LogFile Then Log("--------------ERROR----------------------------------------------------")
      If LogFile Then Log(ex.Message)
      If LogFile Then Log(ex.StackTrace)
      If LogFile Then Log("-----------------------------------------------------------------------")
      Gallanex.Common.Utilities.LogError.Write(ex, "WizTables_validate")
    End Try
  End Function

#End Region
End Class
