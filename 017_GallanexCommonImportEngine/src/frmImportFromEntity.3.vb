' Lets the user map each column of the imported data in gDs to a field of the target table, keep
' that mapping as an XML file, and start the import on a background worker. The grid is the single
' source of the mapping: column 0 holds the source column name, column 1 a target-field combo and
' column 2 a key checkbox. DataGridColumns must build the three columns before FillDataGridView or
' LoadMap add rows, which is why Reset calls them in that order. SaveMap and LoadMap write and
' read the same two tables, ImportMapper for the grid rows and TableMapper for sheet, merge and
' header settings. On Import, the grid is copied into a DataSet, key fields are gathered, and a
' BackgroundWorker is chosen by gEntity and started with a BackgroundArgs built from the form's
' shared state.
Imports Act.Framework
Imports System.Reflection
Imports System.Runtime.Serialization.Formatters.Binary
Imports Act.Shared
Imports Microsoft.Office.Interop
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports Act.Shared.Collections
Imports System.Windows.Forms
Imports Act.UI
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes
Imports System.Data.SqlClient
Imports System.Xml

Partial Public Class frmImportFromEntity
	Inherits System.Windows.Forms.Form

#Region " Declarations "
	' Parent Entity Var

	' Holds the map name

#End Region


	''' <summary>
	''' Saves the current map, copies the grid into a mapping DataSet, gathers the key fields, then
	''' starts the worker that matches gEntity.
	''' </summary>
	Private Sub btnImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImport.Click
		Try
			' SaveMap logs its errors and does not rethrow them, so a failed save of the map never
			' blocks the import that follows.
			Call SaveMap(gStrMapName)

			'Collect the "map" to set what column goes into what database field.
			Dim dsMapping As DataSet = Nothing
			dsMapping = New DataSet
			Dim dt As New DataTable
			Dim col As DataColumn
			Dim row As DataRow
			' The mapping table takes its column names from the grid columns, but the rows below
			' read cells by position 0, 1 and 2, so the grid's column order matters.
			For Each gridCol As DataGridViewColumn In Me.DataGridView1.Columns
				col = New DataColumn
				col.ColumnName = gridCol.Name.ToString
				dt.Columns.Add(col)
			Next
			For Each gridrow As DataGridViewRow In Me.DataGridView1.Rows
				row = dt.NewRow()
				row.Item(0) = gridrow.Cells.Item(0).Value
				row.Item(1) = gridrow.Cells.Item(1).Value
				row.Item(2) = gridrow.Cells.Item(2).Value
				dt.Rows.Add(row)
			Next
			' Controls are locked before the key check, so every early exit below must call
			' UnlockMappingControls to give them back; Cancel is shown while the worker runs.
			Me.btnCancel.Visible = True
			Me.cboChildRecordMerge.Enabled = False
			Me.cboSheetNames.Enabled = False
			Me.chkHeader.Enabled = False
			Me.btnImportMapping.Enabled = False
			Me.btnSaveMapping.Enabled = False
			Me.btnResetMapping.Enabled = False
			Me.btnImport.Enabled = False
			dsMapping.Tables.Add(dt)

			' The four entity branches differ only in which worker field they create and start;
			' any other gEntity value starts no worker.
			If gEntity = GallanexEnumorators.ParentEntity.Contact Then
				' A mapping row counts as a key when its key cell reads "True" in any case. If the
				' target field equals the table name plus "ID", e.g. "Orders" giving "ORDERSID",
				' that upper-cased string is added; otherwise the field descriptor from
				' CustomSubEntity.GetFieldDescriptorByANYString is added. The list can therefore
				' mix strings and descriptors.
				Dim lName As New ArrayList
				For Each dr As DataRow In dsMapping.Tables(0).Rows
					If dr.Item(2) IsNot DBNull.Value Then
						If dr.Item(2).ToString().ToUpper = Boolean.TrueString.ToUpper Then
							If dr.Item(1).ToString().ToUpper = (gStrTableName + "ID").ToUpper Then
								lName.Add((gStrTableName + "ID").ToUpper)
							Else
								lName.Add(CustomSubEntity.GetFieldDescriptorByANYString(dr.Item(1).ToString(), gEntityManager))
							End If
						End If
					End If
				Next

				' A key is required only when the merge combo is not on its first entry; for
				' example, SelectedIndex 2 with no key ticked shows this message and stops.
				If lName.Count = 0 And Me.cboChildRecordMerge.SelectedIndex <> 0 Then
					MessageBox.Show("Please select a 'key' field for the " + gStrTableName + " table.", "import ", MessageBoxButtons.OK, MessageBoxIcon.Information)
					Call UnlockMappingControls()
					Exit Sub
				End If

				' Everything the worker needs travels in one BackgroundArgs, which RunWorkerAsync
				' hands to the DoWork handler as e.Argument.
				Dim args As New BackgroundArgs()
				args.ImportedData = Me.gDs
				args.Mappings = dsMapping
				args.SubEntityFields = lName
				args.SelectedChildIndex = Me.cboChildRecordMerge.SelectedIndex
				' The bar's maximum is the imported row count; for 1250 rows the label reads
				' "Importing 1,250 records.", with the N0 grouping following the current culture.
				Me.ProgressBar1.Maximum = gDs.Tables(0).Rows.Count
				Me.ProgressBar1.Value = 0
				Me.ProgressBar1.Visible = True
				Me.lblProgress.Visible = True
				Me.lblProgress.Text = "Importing " + gDs.Tables(0).Rows.Count.ToString("N0") + " records."
				' A fresh worker is made on every import. The two flags must be set, or
				' ReportProgress and CancelAsync would throw InvalidOperationException.
				bgwContact = New System.ComponentModel.BackgroundWorker
				bgwContact.WorkerReportsProgress = True
				bgwContact.WorkerSupportsCancellation = True
				bgwContact.RunWorkerAsync(args)

			ElseIf gEntity = GallanexEnumorators.ParentEntity.Company Then
				Dim lName As New ArrayList
				For Each dr As DataRow In dsMapping.Tables(0).Rows
					If dr.Item(2) IsNot DBNull.Value Then
						If dr.Item(2).ToString().ToUpper = Boolean.TrueString.ToUpper Then
							If dr.Item(1).ToString().ToUpper = (gStrTableName + "ID").ToUpper Then
								lName.Add((gStrTableName + "ID").ToUpper)
							Else
								lName.Add(CustomSubEntity.GetFieldDescriptorByANYString(dr.Item(1).ToString(), gEntityManager))
							End If
						End If
					End If
				Next

				If lName.Count = 0 And Me.cboChildRecordMerge.SelectedIndex <> 0 Then
					MessageBox.Show("Please select a 'key' field for the " + gStrTableName + " table.", "import ", MessageBoxButtons.OK, MessageBoxIcon.Information)
					Call UnlockMappingControls()
					Exit Sub
				End If

				Dim args As New BackgroundArgs()
				args.ImportedData = Me.gDs
				args.Mappings = dsMapping
				args.SubEntityFields = lName
				args.SelectedChildIndex = Me.cboChildRecordMerge.SelectedIndex
				Me.ProgressBar1.Maximum = gDs.Tables(0).Rows.Count
				Me.ProgressBar1.Value = 0
				Me.ProgressBar1.Visible = True
				Me.lblProgress.Visible = True
				Me.lblProgress.Text = "Importing " + gDs.Tables(0).Rows.Count.ToString("N0") + " records."
				bgwCompany = New System.ComponentModel.BackgroundWorker
				bgwCompany.WorkerReportsProgress = True
				bgwCompany.WorkerSupportsCancellation = True
				bgwCompany.RunWorkerAsync(args)

			ElseIf gEntity = GallanexEnumorators.ParentEntity.Group Then
				Dim lName As New ArrayList
				For Each dr As DataRow In dsMapping.Tables(0).Rows
					If dr.Item(2) IsNot DBNull.Value Then
						If dr.Item(2).ToString().ToUpper = Boolean.TrueString.ToUpper Then
							If dr.Item(1).ToString().ToUpper = (gStrTableName + "ID").ToUpper Then
								lName.Add((gStrTableName + "ID").ToUpper)
							Else
								lName.Add(CustomSubEntity.GetFieldDescriptorByANYString(dr.Item(1).ToString(), gEntityManager))
							End If
						End If
					End If
				Next

				If lName.Count = 0 And Me.cboChildRecordMerge.SelectedIndex <> 0 Then
					MessageBox.Show("Please select a 'key' field for the " + gStrTableName + " table.", "import ", MessageBoxButtons.OK, MessageBoxIcon.Information)
					Call UnlockMappingControls()
					Exit Sub
				End If

				Dim args As New BackgroundArgs()
				args.ImportedData = Me.gDs
				args.Mappings = dsMapping
				args.SubEntityFields = lName
				args.SelectedChildIndex = Me.cboChildRecordMerge.SelectedIndex
				Me.ProgressBar1.Maximum = gDs.Tables(0).Rows.Count
				Me.ProgressBar1.Value = 0
				Me.ProgressBar1.Visible = True
				Me.lblProgress.Visible = True
				Me.lblProgress.Text = "Importing " + gDs.Tables(0).Rows.Count.ToString("N0") + " records."
				bgwGroup = New System.ComponentModel.BackgroundWorker
				bgwGroup.WorkerReportsProgress = True
				bgwGroup.WorkerSupportsCancellation = True
				bgwGroup.RunWorkerAsync(args)

			ElseIf gEntity = GallanexEnumorators.ParentEntity.Opportunity Then
				Dim lName As New ArrayList
				For Each dr As DataRow In dsMapping.Tables(0).Rows
					If dr.Item(2) IsNot DBNull.Value Then
						If dr.Item(2).ToString().ToUpper = Boolean.TrueString.ToUpper Then
							If dr.Item(1).ToString().ToUpper = (gStrTableName + "ID").ToUpper Then
								lName.Add((gStrTableName + "ID").ToUpper)
							Else
								lName.Add(CustomSubEntity.GetFieldDescriptorByANYString(dr.Item(1).ToString(), gEntityManager))
							End If
						End If
					End If
				Next

				If lName.Count = 0 And Me.cboChildRecordMerge.SelectedIndex <> 0 Then
					MessageBox.Show("Please select a 'key' field for the " + gStrTableName + " table.", "import ", MessageBoxButtons.OK, MessageBoxIcon.Information)
					Call UnlockMappingControls()
					Exit Sub
				End If

				Dim args As New BackgroundArgs()
				args.ImportedData = Me.gDs
				args.Mappings = dsMapping
				args.SubEntityFields = lName
				args.SelectedChildIndex = Me.cboChildRecordMerge.SelectedIndex
				Me.ProgressBar1.Maximum = gDs.Tables(0).Rows.Count
				Me.ProgressBar1.Value = 0
				Me.ProgressBar1.Visible = True
				Me.lblProgress.Visible = True
				Me.lblProgress.Text = "Importing " + gDs.Tables(0).Rows.Count.ToString("N0") + " records."
				bgwOpportunity = New System.ComponentModel.BackgroundWorker
				bgwOpportunity.WorkerReportsProgress = True
				bgwOpportunity.WorkerSupportsCancellation = True
				bgwOpportunity.RunWorkerAsync(args)
			End If
		Catch ex As Exception
			' Errors go to the local log only when LogFile is set, but they are always written
			' through LogError with the current method name.
			If LogFile Then Log("--------------ERROR----------------------------------------------------")
			If LogFile Then Log(ex.Message)
			If LogFile Then Log(ex.StackTrace)
			If LogFile Then Log("-----------------------------------------------------------------------")

			LogError.Write(ex, System.Reflection.MethodInfo.GetCurrentMethod.Name)
		End Try
	End Sub

	Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
		Me.Close()
	End Sub

	''' <summary>
	''' Undoes, one control for one, the locking done in btnImport_Click and hides Cancel again.
	''' </summary>
	Private Sub UnlockMappingControls()
		Me.btnCancel.Visible = False
		Me.cboChildRecordMerge.Enabled = True
		Me.cboSheetNames.Enabled = True
		Me.chkHeader.Enabled = True
		Me.btnImportMapping.Enabled = True
		Me.btnSaveMapping.Enabled = True
		Me.btnResetMapping.Enabled = True
		Me.btnImport.Enabled = True
	End Sub

#Region "Mapping"

	''' <summary>
	''' Rebuilds the grid from the imported data. The column rebuild must come first, because
	''' DataGridColumns clears rows and columns and FillDataGridView adds rows that need those
	''' columns.
	''' </summary>
	Private Sub btnResetMapping_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnResetMapping.Click
		Try
			Call Me.DataGridColumns()
			Call Me.FillDataGridView()
		Catch ex As Exception
			If LogFile Then Log("--------------ERROR----------------------------------------------------")
			If LogFile Then Log(ex.Message)
			If LogFile Then Log(ex.StackTrace)
			If LogFile Then Log("-----------------------------------------------------------------------")

			LogError.Write(ex, System.Reflection.MethodInfo.GetCurrentMethod.Name)
		End Try
	End Sub

	''' <summary>
	''' Loads a saved map chosen by the user. An error inside the dialog branch is logged by the
	''' inner handler, so the outer handler only sees failures of the dialog itself.
	''' </summary>
	Private Sub btnImportMapping_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImportMapping.Click
		Try
			Dim dlgLoadMaps As New OpenFileDialog
			dlgLoadMaps.Filter = "XML Files (*.xml)|*.xml|All Files (*.*)|*.*"
			dlgLoadMaps.FilterIndex = 0
			dlgLoadMaps.InitialDirectory = Me.gStrFolderPath
			If dlgLoadMaps.ShowDialog() = DialogResult.OK Then
				Try
					' LoadMap logs and rethrows its errors, so the map name below is recorded
					' only when the file was read.
					Call LoadMap(dlgLoadMaps.FileName)
					Me.gStrMapName = dlgLoadMaps.FileName
				Catch ex As Exception
					If LogFile Then Log("--------------ERROR----------------------------------------------------")
					If LogFile Then Log(ex.Message)
					If LogFile Then Log(ex.StackTrace)
					If LogFile Then Log("-----------------------------------------------------------------------")

					Dim strMessage As String = ex.ToString
					LogError.Write(ex, "btnImportMapping_Click:Inner")
				End Try
			End If
		Catch ex As Exception
			If LogFile Then Log("--------------ERROR----------------------------------------------------")
			If LogFile Then Log(ex.Message)
			If LogFile Then Log(ex.StackTrace)
			If LogFile Then Log("-----------------------------------------------------------------------")

			LogError.Write(ex, System.Reflection.MethodInfo.GetCurrentMethod.Name)
		End Try
	End Sub

	''' <summary>
	''' Asks for a file name and saves the grid through SaveMap, which adds ".xml" when the name
	''' lacks it.
	''' </summary>
	Private Sub btnSaveMapping_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveMapping.Click
		Dim dlgSaveMaps As New SaveFileDialog
		dlgSaveMaps.Filter = "XML files (*.xml)|"
		dlgSaveMaps.InitialDirectory = Me.gStrFolderPath
		If dlgSaveMaps.ShowDialog() = DialogResult.OK Then
			Try
				Call SaveMap(dlgSaveMaps.FileName)
			Catch ex As Exception
				If LogFile Then Log("--------------ERROR----------------------------------------------------")
				If LogFile Then Log(ex.Message)
				If LogFile Then Log(ex.StackTrace)
				If LogFile Then Log("-----------------------------------------------------------------------")

				Dim strMessage As String = ex.ToString
				LogError.Write(ex, System.Reflection.MethodInfo.GetCurrentMethod.Name)
			End Try
		End If
	End Sub

	''' <summary>
	''' Reads a map written by SaveMap: table ImportMapper with "Excel Fields", "Table Fields" and
	''' "Sub Entity Key", and table TableMapper with "SheetName", "TableOverwrite" and
	''' "HeaderFirstRow". A missing table makes Tables(name) return Nothing and the loop throw, and
	''' that error is logged and rethrown. Because the grid is cleared first, a failure part way
	''' leaves only the rows read so far.
	''' </summary>
	Private Sub LoadMap(ByVal strFileName As String)
		Try
			Dim dsLoadMaps As New DataSet
			dsLoadMaps.ReadXml(strFileName)
			Me.DataGridView1.Rows.Clear()
			For Each dr As DataRow In dsLoadMaps.Tables("ImportMapper").Rows
				Dim NewRow As New DataGridViewRow
				Dim lLabel As New DataGridViewTextBoxCell
				lLabel.Value = dr.Item("Excel Fields").ToString
				NewRow.Cells.Add(lLabel)

				' The combo is cloned from the gDgvCboField template so it carries the same field
				' list. A saved target field is selected only if it is still in that list; for
				' example, a saved "Fax" absent from the list leaves the cell empty.
				Dim lCheck As New DataGridViewComboBoxCell
				lCheck = CType(Me.gDgvCboField.Clone(), DataGridViewComboBoxCell)
				lCheck.Sorted = True
				If lCheck.Items.Contains(dr.Item("Table Fields").ToString) Then
					lCheck.Value = dr.Item("Table Fields").ToString
				End If
				NewRow.Cells.Add(lCheck)
				' The key cell has its own handler because dr.Item throws ArgumentException when
				' the file has no "Sub Entity Key" column. In that case the row keeps only two
				' cells. A DBNull key turns into "" and so into False.
				Try
					Dim lKey As New DataGridViewCheckBoxCell
					If (dr.Item("Sub Entity Key").ToString).ToUpper = "TRUE" Then
						lKey.Value = True
					Else
						lKey.Value = False
					End If
					NewRow.Cells.Add(lKey)
				Catch ex As Exception
				End Try
				' Inserting at Rows.Count appends, so grid order follows the file's row order.
				Me.DataGridView1.Rows.Insert(Me.DataGridView1.Rows.Count, NewRow)
			Next

			' SaveMap writes a single TableMapper row, and if a file holds several, the last one
			' wins. TableOverwrite is stored as text and converted back, e.g. "2" becomes
			' SelectedIndex 2. HeaderFirstRow must be exactly "True", case included, unlike the
			' key test above.
			For Each dr As DataRow In dsLoadMaps.Tables("TableMapper").Rows
				Me.cboSheetNames.Text = CStr(dr.Item("SheetName"))
				Me.cboChildRecordMerge.SelectedIndex = CType(dr.Item("TableOverwrite"), Integer)
				Me.chkHeader.Checked = CType(IIf(dr.Item("HeaderFirstRow") = "True", True, False), Boolean)
			Next
		Catch ex As Exception
			If LogFile Then Log("--------------ERROR----------------------------------------------------")
			If LogFile Then Log(ex.Message)
			If LogFile Then Log(ex.StackTrace)
			If LogFile Then Log("-----------------------------------------------------------------------")

			Dim strMessage As String = ex.ToString
			LogError.Write(ex, System.Reflection.MethodInfo.GetCurrentMethod.Name)
			Throw
		End Try
	End Sub

	''' <summary>
	''' Writes the grid and the three form settings to XML, with every column typed as String.
	''' Errors are logged but not rethrown, so neither btnImport_Click nor btnSaveMapping_Click
	''' learns that a write failed.
	''' </summary>
	Private Sub SaveMap(ByVal strFileName As String)
		Try
			Dim dsSaveMaps As New DataSet
			Dim dr As DataRow
			Dim dt As New DataTable("ImportMapper")
			dt.Columns.Add("Excel Fields", Type.GetType("System.String"))
			dt.Columns.Add("Table Fields", Type.GetType("System.String"))
			dt.Columns.Add("Sub Entity Key", Type.GetType("System.String"))
			dsSaveMaps.Tables.Add(dt)
			For Each row As DataGridViewRow In Me.DataGridView1.Rows
				dr = Nothing
				dr = dt.NewRow
				dr.Item("Excel Fields") = row.Cells.Item(0).Value
				dr.Item("Table Fields") = row.Cells.Item(1).Value
				' A key cell that was never set holds Nothing and is written as "False", so
				' LoadMap always finds a value it can compare.
				dr.Item("Sub Entity Key") = IIf(row.Cells.Item(2).Value Is Nothing, "False", row.Cells.Item(2).Value)
				dsSaveMaps.Tables("ImportMapper").Rows.Add(dr)
			Next

			dt = New DataTable("TableMapper")
			dt.Columns.Add("SheetName", Type.GetType("System.String"))
			dt.Columns.Add("TableOverwrite", Type.GetType("System.String"))
			dt.Columns.Add("HeaderFirstRow", Type.GetType("System.String"))
			dsSaveMaps.Tables.Add(dt)

			dr = dt.NewRow
			dr.Item("SheetName") = Me.cboSheetNames.Text
			' SelectedIndex goes into a String column, so index 2 is stored as "2" and read back
			' by LoadMap through CType.
			dr.Item("TableOverwrite") = Me.cboChildRecordMerge.SelectedIndex
			dr.Item("HeaderFirstRow") = IIf(Me.chkHeader.Checked, "True", "False")
			dsSaveMaps.Tables("TableMapper").Rows.Add(dr)

			' ".xml" is appended unless the name already ends with it in any case: "map" becomes
			' "map.xml", while "Map.XML" is kept as is.
			dsSaveMaps.WriteXml(strFileName + IIf(strFileName.ToUpper.EndsWith(".XML"), "", ".xml"))
		Catch ex As Exception
			If LogFile Then Log("--------------ERROR----------------------------------------------------")
			If LogFile Then Log(ex.Message)
			If LogFile Then Log(ex.StackTrace)
			If LogFile Then Log("-----------------------------------------------------------------------")

			Dim strMessage As String = ex.ToString
			LogError.Write(ex, System.Reflection.MethodInfo.GetCurrentMethod.Name)
		End Try
	End Sub

	''' <summary>
	''' Clears the grid and adds the three columns whose cell templates come from gDgvCboExcel,
	''' gDgvCboField and gDgvCboKeyField. Their names match the column names SaveMap and LoadMap
	''' use, and btnImport_Click copies them into the mapping table.
	''' </summary>
	Private Sub DataGridColumns()
		Try
			Me.DataGridView1.Rows.Clear()
			Me.DataGridView1.Columns.Clear()
			Dim gSheetColumn As New DataGridViewColumn
			gSheetColumn.CellTemplate = gDgvCboExcel
			gSheetColumn.Name = "Excel Fields"
			gSheetColumn.Width = 250
			Me.DataGridView1.Columns.Add(gSheetColumn)

			gSheetColumn = New DataGridViewColumn
			gSheetColumn.CellTemplate = gDgvCboField
			gSheetColumn.Name = "Table Fields"
			gSheetColumn.Width = 250
			Me.DataGridView1.Columns.Add(gSheetColumn)

			' The column is created as a DataGridViewCheckBoxColumn, but its cell template is then
			' replaced by gDgvCboKeyField.
			gSheetColumn = New DataGridViewCheckBoxColumn()
			gSheetColumn.CellTemplate = gDgvCboKeyField
			gSheetColumn.Name = "Sub Entity Key"
			gSheetColumn.Width = 190
			Me.DataGridView1.Columns.Add(gSheetColumn)
		Catch ex As Exception
			If LogFile Then Log("--------------ERROR----------------------------------------------------")
			If LogFile Then Log(ex.Message)
			If LogFile Then Log(ex.StackTrace)
			If LogFile Then Log("-----------------------------------------------------------------------")

			Dim strMessage As String = ex.ToString
			' Errors here are reported under the label "NewMap" instead of the method name.
			LogError.Write(ex, "NewMap")
		End Try
	End Sub

	''' <summary>
	''' Adds one grid row for each column of the first imported table. Each row gets a read-only
	''' source-name cell and a target combo, which is preselected when the field list holds exactly
	''' the same name. Rows get no key cell here, so SaveMap writes their key as "False" until the
	''' user ticks one.
	''' </summary>
	Public Sub FillDataGridView()
		Try
			If LogFile Then Log("++++++++++++++++++++++++++++")
			If LogFile Then Log("FillDataGridView()")
			If LogFile Then Log("++++++++++++++++++++++++++++")


			Me.DataGridView1.Rows.Clear()
			If LogFile Then Log("Me.DataGridView1.Rows.Clear()")
			If LogFile Then Log("Put current table into grid headers and set up drop down cells")
			If LogFile Then Log("============================")

			If Me.gStrTableName Is Nothing Then
				If LogFile Then Log("gStrTableName: " + gStrTableName)
			End If
			If LogFile Then Log("============================")
			Dim CurTable As String = Me.gStrTableName
			If LogFile Then Log("Table Name: " + gStrTableName)
			If LogFile Then Log("loop thru imported columns.  Count: " + gDs.Tables(0).Columns.Count.ToString)
			If LogFile Then Log("============================")
			For Each col As System.Data.DataColumn In gDs.Tables(0).Columns
				Dim NewRow As New DataGridViewRow
				If LogFile Then Log("Set up new row: " + col.ColumnName.ToString)
				If LogFile Then Log("Excel Fields")
				Dim gSheetColumn As New DataGridViewTextBoxCell
				gSheetColumn.Value = col.ColumnName
				NewRow.Cells.Add(gSheetColumn)
				gSheetColumn.ReadOnly = True

				Dim gFieldColumn As New DataGridViewComboBoxCell
				gFieldColumn = CType(Me.gDgvCboField.Clone(), DataGridViewComboBoxCell)
				' The match is an exact Items.Contains test: an imported column "Email" is
				' preselected only if "Email" itself is in the field list, and otherwise the combo
				' is set to "".
				If Me.gDgvCboField.Items.Contains(col.ColumnName) Then
					gFieldColumn.Value = col.ColumnName
				Else
					gFieldColumn.Value = ""
				End If
				NewRow.Cells.Add(gFieldColumn)

				' Appending at Rows.Count keeps the grid rows in the same order as the imported
				' columns.
				Me.DataGridView1.Rows.Insert(DataGridView1.Rows.Count, NewRow)
				If LogFile Then Log("----------------------------")
			Next
			If LogFile Then Log("============================")
		Catch ex As Exception
			If LogFile Then Log("--------------ERROR----------------------------------------------------")
			If LogFile Then Log(ex.Message)
			If LogFile Then Log(ex.StackTrace)
			If LogFile Then Log("-----------------------------------------------------------------------")


			LogError.Write(ex, System.Reflection.MethodInfo.GetCurrentMethod.Name)
		End Try
	End Sub

#End Region

#Region " Windows Form Designer generated code "

#End Region


End Class
