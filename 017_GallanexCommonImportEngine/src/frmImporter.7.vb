' Loads the rows to be imported from Excel workbooks or comma-separated text into DataSets,
' rebuilds the field-mapping grid from a saved XML map, and looks up existing contacts and
' companies to match incoming rows against. The loaders all return a DataSet, or Nothing when they
' fail outright. loadMap picks a loader by file extension, stores the result in gDs, and then
' fills DataGridView1 with one row per saved mapping. The lookup functions take parallel lists of
' field descriptors and values and return the first matching record, or Nothing.
Option Explicit On
Imports Act.Framework.CustomEntities
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.Lookups
Imports Act.Framework
Imports Act.Framework.MutableEntities
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Data
Imports Act.Shared

Imports System.IO


Partial Public Class frmImporter
    Inherits System.Windows.Forms.Form

#Region "Custom Functions"

    ''' <summary>
    ''' Reads one worksheet of a legacy .xls workbook through the Jet OLE DB provider. A failure
    ''' inside Fill is only logged, and the DataSet is still returned. Any other failure shows a
    ''' message box and returns Nothing.
    ''' </summary>
    Private Function getDataFromXLS(ByVal strFilePath As String, ByVal strSheetName As String) As DataSet
        Try
            If LogFile Then Log("++++++++++++++++++++++++++++")
            If LogFile Then Log("getDataFromXLS")
            If LogFile Then Log("++++++++++++++++++++++++++++")
            If LogFile Then Log("strFilePath(passed): " & strFilePath)
            If LogFile Then Log("strSheetName(passed): " & strSheetName)
            lblLoadingfile.Text = "Loading Excel file.Please wait..."
            lblLoadingfile.Visible = True

            Dim strConnectionString As String
            ' A stored connection-string prefix takes priority. The file path is placed between
            ' the Pre and Post preference values, so Pre "…Data Source=" plus path "book.xls" plus
            ' Post ";…" gives the full string.
            If Preferences.GetValue("ExcelConnection.Pre") <> String.Empty Then
                strConnectionString = Preferences.GetValue("ExcelConnection.Pre") & strFilePath & Preferences.GetValue("ExcelConnection.Post")
                If LogFile Then Log("strConnectionStringCustom: " & strConnectionString)
            Else
                ' With no prefix stored, both preference values are reset to empty, so a leftover
                ' Post value is never appended to the built-in string.
                Preferences.SetValue("ExcelConnection.Pre", String.Empty)
                Preferences.SetValue("ExcelConnection.Post", String.Empty)
                ' The header checkbox sets HDR. With HDR=Yes the first sheet row supplies the
                ' column names; with HDR=No the provider names the columns itself and row one is
                ' treated as data.
                If chkHeader.Checked Then
                    strConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strFilePath & ";Extended Properties=" & """Excel 8.0;HDR=Yes;IMEX=0"""
                Else
                    strConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strFilePath & ";Extended Properties=" & """Excel 8.0;HDR=No;IMEX=0"""
                End If
                If LogFile Then Log("strConnectionStringStatic: " & strConnectionString)
            End If

            If LogFile Then Log("Connection opening")
            ' The connection is never opened here because OleDbDataAdapter.Fill opens a closed
            ' connection itself and closes it again afterwards.
            Dim objConn As New OleDb.OleDbConnection(strConnectionString)
            If LogFile Then Log("Connection opened")
            If LogFile Then Log("Select Statement: " & String.Format("SELECT * FROM [{0}$]", strSheetName))
            ' The sheet name is wrapped as a worksheet reference, so "Data" becomes SELECT * FROM
            ' [Data$].
            Dim objCmdSelect As New OleDb.OleDbCommand(String.Format("SELECT * FROM [{0}$]", strSheetName), objConn)
            Dim objAdapter1 As New OleDb.OleDbDataAdapter
            objAdapter1.SelectCommand = objCmdSelect
            If LogFile Then Log("Command text/type setup")
            Dim objDataset1 As New DataSet
            ' The inner Try keeps a failed read from reaching the outer handler. The caller then
            ' gets whatever Fill added, possibly a DataSet with no tables, instead of Nothing, and
            ' no message box appears.
            Try
                objAdapter1.Fill(objDataset1)
                If LogFile Then Log("DataSet filled")
            Catch ex As Exception
                If LogFile Then Log("--------------ERROR----------------------------------------------------")
                If LogFile Then Log(ex.Message)
                If LogFile Then Log(ex.StackTrace)
                If LogFile Then Log("-----------------------------------------------------------------------")
                LogError.Write(ex, "getDataFromXLS:daCSV.Fill")
            End Try
            objConn.Close()
            objConn = Nothing
            objAdapter1 = Nothing
            getDataFromXLS = objDataset1
        Catch ex As Exception
            If LogFile Then Log("--------------ERROR----------------------------------------------------")
            If LogFile Then Log(ex.Message)
            If LogFile Then Log(ex.StackTrace)
            If LogFile Then Log("-----------------------------------------------------------------------")
            LogError.Write(ex, "getDataFromXLS")
            MessageBox.Show(ex.Message, "Import", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            getDataFromXLS = Nothing
        Finally
            ' Runs on both paths, so the loading label set visible above is always hidden again.
            lblLoadingfile.Visible = False
        End Try

    End Function

    ''' <summary>
    ''' Same flow as getDataFromXLS, but it uses the ACE 12.0 provider for .xlsx workbooks and opens
    ''' the connection explicitly. A failure to open therefore reaches the outer handler and returns
    ''' Nothing.
    ''' </summary>
    Private Function getDataFromXLSX(ByVal strFilePath As String, ByVal strSheetName As String) As DataSet

        Try
            If LogFile Then Log("++++++++++++++++++++++++++++")
            If LogFile Then Log("getDataFromXLXS")
            If LogFile Then Log("++++++++++++++++++++++++++++")
            If LogFile Then Log("strFilePath(passed): " & strFilePath)
            If LogFile Then Log("strSheetName(passed): " & strSheetName)
            lblLoadingfile.Text = "Loading Excel file.Please wait..."
            lblLoadingfile.Visible = True

            Dim strConnectionString As String = String.Empty
            ' The same Pre/Post preference override applies here. The resulting string is logged
            ' on both paths, unlike the .xls loader.
            If Preferences.GetValue("ExcelConnection.Pre") <> String.Empty Then
                strConnectionString = Preferences.GetValue("ExcelConnection.Pre") & strFilePath & Preferences.GetValue("ExcelConnection.Post")
            Else
                Preferences.SetValue("ExcelConnection.Pre", String.Empty)
                Preferences.SetValue("ExcelConnection.Post", String.Empty)
                If chkHeader.Checked Then
                    strConnectionString = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & strFilePath & ";Extended Properties=" & """Excel 12.0;HDR=Yes;IMEX=2"""
                Else
                    strConnectionString = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & strFilePath & ";Extended Properties=" & """Excel 12.0;HDR=No;IMEX=2"""
                End If
            End If
            If LogFile Then Log("strConnectionString: " & strConnectionString)

            Dim objConn As New OleDb.OleDbConnection(strConnectionString)
            objConn.Open()
            If LogFile Then Log("Connection opened")
            If LogFile Then Log("Select Statement: " & String.Format("SELECT * FROM [{0}$]", strSheetName))
            Dim objCmdSelect As New OleDb.OleDbCommand(String.Format("SELECT * FROM [{0}$]", strSheetName), objConn)
            Dim objAdapter1 As New OleDb.OleDbDataAdapter
            objAdapter1.SelectCommand = objCmdSelect
            If LogFile Then Log("Command text/type setup")
            Dim objDataset1 As New DataSet
            ' As in the .xls loader, a failed Fill is logged and still yields a non-Nothing
            ' DataSet.
            Try
                objAdapter1.Fill(objDataset1)
                If LogFile Then Log("DataSet filled")
            Catch ex As Exception
                If LogFile Then Log("--------------ERROR----------------------------------------------------")
                If LogFile Then Log(ex.Message)
                If LogFile Then Log(ex.StackTrace)
                If LogFile Then Log("-----------------------------------------------------------------------")
                LogError.Write(ex, "getDataFromXLSX:daCSV.Fill")
            End Try
            objConn.Close()
            objConn = Nothing
            objAdapter1 = Nothing
            getDataFromXLSX = objDataset1
        Catch ex As Exception
            If LogFile Then Log("--------------ERROR----------------------------------------------------")
            If LogFile Then Log(ex.Message)
            If LogFile Then Log(ex.StackTrace)
            If LogFile Then Log("-----------------------------------------------------------------------")
            LogError.Write(ex, "getDataFromXLSX")
            MessageBox.Show(ex.Message, "Import", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            getDataFromXLSX = Nothing
        Finally
            lblLoadingfile.Visible = False
        End Try


    End Function

    Private Function getDataFromXLSXUsingPackage(ByVal strFilePath As String, ByVal strSheetName As String) As DataSet

        Return Nothing
    End Function

    ''' <summary>
    ''' Parses a comma-separated file into a single unnamed table. The first line gives the column
    ''' names, and each later non-blank line becomes one row. A line that fails to parse is dropped
    ''' without a message. Failures outside row parsing, such as an unreadable file, show a message
    ''' and return Nothing.
    ''' </summary>
    Private Function getDataFromCSV(ByVal strFilePath As String) As DataSet
        Try
            Dim sr As IO.StreamReader = New IO.StreamReader(strFilePath)
            Dim text As String = sr.ReadToEnd
            sr.Close()
            sr.Dispose()

            ' Records are split on line feeds only, and the carriage return of Windows line
            ' endings is removed from each record afterwards. Quoted values that contain line
            ' breaks are therefore cut into separate records.
            Dim records() As String = text.Split(CType(vbLf, Char))
            ' Header names are split on every comma with no handling of quotes, so any quote
            ' characters stay part of the column names.
            Dim headerFields() As String = records(0).Replace(Convert.ToString(Chr(13)), "").Split(CType(",", Char))

            Dim CSVDataTable As New DataTable

            ' Blank header names create no column. A repeated name makes Columns.Add throw, which
            ' ends the whole parse and returns Nothing.
            For Each headerName As String In headerFields
                If headerName.Trim <> "" Then
                    Dim col As New DataColumn(headerName)
                    CSVDataTable.Columns.Add(col)
                End If
            Next

            Dim boolLine1 As Boolean = True
            Dim strInput As String = ""

            ' The boolLine1 flag skips the first record, which was already used as the header.
            For Each record As String In records
                If boolLine1 Then
                    boolLine1 = False
                Else
                    If record.Trim <> "" Then
                        Dim newCSVRow As DataRow = CSVDataTable.NewRow
                        strInput = record.Replace(Convert.ToString(Chr(13)), "")
                        Dim strOriginal As String = strInput
                        Dim iLoop As Integer = 0
                        Try
                            ' Fields are consumed from the left of strInput, one per column. Text
                            ' left over after the last column is ignored, and columns beyond the
                            ' line's fields receive empty strings.
                            For i As Integer = 0 To CSVDataTable.Columns.Count - 1
                                iLoop = i
                                ' A quoted field ends at the next quote character, so a doubled
                                ' quote inside a value ends it early.
                                If strInput.Length > 0 AndAlso strInput.Substring(0, 1) = """" Then
                                    Dim boolCheckOnFirst As Boolean = True
                                    If boolCheckOnFirst Then
                                        ' Drops the opening quote. Example: "a,b",c becomes
                                        ' a,b",c, the value is a,b (text before index 3), and
                                        ' skipping the quote and its comma (3+2=5) leaves c.
                                        strInput = strInput.Substring(1, strInput.Length - 1)
                                        newCSVRow(i) = strInput.Substring(0, strInput.IndexOf(""""))
                                        ' When the closing quote is the last character, nothing
                                        ' follows it and the remainder becomes empty. A field with
                                        ' no closing quote makes Substring(0, -1) throw, which
                                        ' rejects the row.
                                        If strInput.IndexOf("""") + 2 <= strInput.Length Then
                                            strInput = strInput.Substring(strInput.IndexOf("""") + 2, strInput.Length - (strInput.IndexOf("""") + 2))
                                        Else
                                            strInput = ""
                                        End If
                                    Else
                                        newCSVRow(i) = strInput
                                    End If
                                Else
                                    ' An unquoted field runs up to the next comma. With no comma
                                    ' left, the rest of the line becomes the value, and the columns
                                    ' after it stay empty.
                                    If strInput.IndexOf(",") <> -1 Then
                                        newCSVRow(i) = strInput.Substring(0, strInput.IndexOf(","))
                                        strInput = strInput.Substring(strInput.IndexOf(",") + 1, strInput.Length - (strInput.IndexOf(",") + 1))
                                    Else
                                        newCSVRow(i) = strInput
                                        strInput = ""
                                    End If
                                End If
                            Next
                            CSVDataTable.Rows.Add(newCSVRow)
                        Catch ex As Exception
                            Dim strCVCS As String = ""
                            Continue For
                        End Try
                    End If
                End If
            Next
            ' The table is wrapped in a DataSet so that CSV data reaches callers in the same form
            ' as the Excel loaders' results.
            Dim dsCSV As New DataSet
            dsCSV.Tables.Add((CSVDataTable))
            getDataFromCSV = dsCSV
        Catch ex As Exception
            LogError.Write(ex, "getDataFromCSV")
            MessageBox.Show(ex.Message, "Import", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            getDataFromCSV = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Restores a saved import mapping from XML. It selects the saved table names, reloads the
    ''' source data, and adds one grid row per saved mapping. It returns False on any exception,
    ''' with logging only when LogFile is set, and True otherwise, including when the saved data
    ''' file no longer exists.
    ''' </summary>
    Private Function loadMap(ByVal strXmlFile As String) As Boolean
        Try
            ' The schema is declared before ReadXml so that the TableMapper and ImportMapper
            ' elements load into these named string columns.
            Dim ds As New DataSet
            Dim dtBasicInfo As DataTable
            dtBasicInfo = New DataTable("TableMapper")
            dtBasicInfo.Columns.Add("ActTable", Type.GetType("System.String"))
            dtBasicInfo.Columns.Add("CustomTable", Type.GetType("System.String"))
            dtBasicInfo.Columns.Add("ExcelFile", Type.GetType("System.String"))
            dtBasicInfo.Columns.Add("SheetName", Type.GetType("System.String"))
            dtBasicInfo.Columns.Add("HeaderFirstRow", Type.GetType("System.String"))
            ds.Tables.Add(dtBasicInfo)

            dtBasicInfo = New DataTable("ImportMapper")
            dtBasicInfo.Columns.Add("Excel Fields", Type.GetType("System.String"))
            dtBasicInfo.Columns.Add("Table Name", Type.GetType("System.String"))
            dtBasicInfo.Columns.Add("Table Fields", Type.GetType("System.String"))
            dtBasicInfo.Columns.Add("Key", Type.GetType("System.String"))

            ds.Tables.Add(dtBasicInfo)

            ds.ReadXml(strXmlFile)

            ' A saved table name is selected only if the combo already lists it. Otherwise the
            ' combo keeps its current text, and the grid's table combos below use that text.
            If cboACTTableName.Items.Contains(ds.Tables("TableMapper").Rows(0).Item("ActTable")) Then
                cboACTTableName.Text = ds.Tables("TableMapper").Rows(0).Item("ActTable")
            End If

            If cboCustomTableNames.Items.Contains(ds.Tables("TableMapper").Rows(0).Item("CustomTable")) Then
                cboCustomTableNames.Text = ds.Tables("TableMapper").Rows(0).Item("CustomTable")
            End If

            ' Only the existence of the saved file path is checked. The data itself is reloaded
            ' from gStrFileName, and if TableMapper has no rows this line throws and loadMap
            ' returns False.
            If IO.File.Exists(ds.Tables("TableMapper").Rows(0).Item("ExcelFile")) Then
                If gStrFileName.ToUpper.EndsWith(".XML") Then
                    gDs = getDataFromXML(gStrFileName)
                Else

                End If

                Dim strEntityName As String
                strEntityName = gStrTableName

                Dim mgrCustomEntity As CustomEntityManager(Of CustomSubEntityGallanex)
                mgrCustomEntity = Classes.CustomSubEntity.GetEntityManager(HostFramework, strEntityName)
                ' Rebuilds the template combo of custom-entity fields from the entity named by
                ' gStrTableName. Fields without an alias are skipped, and "Record Manager" is
                ' always added as an extra target.
                gDgvCboField.Items.Clear()

                For Each field As CustomEntityFieldDescriptor In mgrCustomEntity.GetCustomEntityFieldDescriptors()
                    If field.Alias IsNot Nothing Then gDgvCboField.Items.Add(field.Alias)
                Next
                gDgvCboField.Items.Add("Record Manager")
                ' The loader is chosen by the file's extension, compared in upper case. A file
                ' with any other extension leaves gDs unchanged.
                If gStrFileName.ToUpper.EndsWith(".XML") Then
                    gDs = getDataFromXML(gStrFileName)
                Else
                    If gStrFileName.ToUpper.EndsWith(".XLSX") Then
                        gDs = getDataFromXLSX(gStrFileName, cboSheetNames.Text.ToString)
                    Else
                        If gStrFileName.ToUpper.EndsWith(".XLS") Then
                            gDs = getDataFromXLS(gStrFileName, cboSheetNames.Text.ToString)
                        Else
                            If gStrFileName.ToUpper.EndsWith(".CSV") Then
                                gDs = getDataFromCSV(gStrFileName)
                            End If
                        End If
                    End If
                End If

                ' Each saved mapping becomes one grid row with these cells in order: the source
                ' field text, a combo of the two selected table names, a combo of target fields,
                ' and the key checkbox.
                For Each drMap As DataRow In ds.Tables("ImportMapper").Rows
                    Dim dgvrGo As New DataGridViewRow
                    Dim dgvCellText As New DataGridViewTextBoxCell
                    dgvCellText.Value = drMap("Excel Fields").ToString
                    dgvrGo.Cells.Add(dgvCellText)


                    Dim dgvCellCombo As New DataGridViewComboBoxCell
                    dgvCellCombo.FlatStyle = FlatStyle.Flat
                    dgvCellCombo.Items.Add(cboACTTableName.Text.ToString)
                    dgvCellCombo.Items.Add(cboCustomTableNames.Text.ToString)
                    ' A saved table name is preselected only when it matches one of the two
                    ' current selections. Otherwise the cell is left without a value.
                    If dgvCellCombo.Items.Contains(drMap("Table Name").ToString) Then dgvCellCombo.Value = drMap("Table Name").ToString
                    dgvrGo.Cells.Add(dgvCellCombo)

                    Dim dgvCellCombo1 As New DataGridViewComboBoxCell
                    ' The field combo is cloned from a per-table template chosen by
                    ' case-insensitive table name: Contact, Company, Group or Opportunity, with
                    ' the custom-entity template as the fallback. The saved field is selected only
                    ' if the template lists it.
                    If drMap("Table Name").ToString.ToUpper = "Contact".ToUpper Then
                        dgvCellCombo1 = gDgvCboContacts.Clone()
                        dgvCellCombo1.Sorted = True
                        If dgvCellCombo1.Items.Contains(drMap("Table Fields").ToString) Then dgvCellCombo1.Value = drMap("Table Fields").ToString
                        dgvrGo.Cells.Add(dgvCellCombo1)
                    Else
                        If drMap("Table Name").ToString.ToUpper = "Company".ToUpper Then
                            dgvCellCombo1 = gDgvCboCompanys.Clone()
                            dgvCellCombo1.Sorted = True
                            If dgvCellCombo1.Items.Contains(drMap("Table Fields").ToString) Then dgvCellCombo1.Value = drMap("Table Fields").ToString
                            dgvrGo.Cells.Add(dgvCellCombo1)
                        Else
                            If drMap("Table Name").ToString.ToUpper = "Group".ToUpper Then
                                dgvCellCombo1 = gDgvCboGroups.Clone()
                                dgvCellCombo1.Sorted = True
                                If dgvCellCombo1.Items.Contains(drMap("Table Fields").ToString) Then dgvCellCombo1.Value = drMap("Table Fields").ToString
                                dgvrGo.Cells.Add(dgvCellCombo1)
                            Else

                                If drMap("Table Name").ToString.ToUpper = "Opportunity".ToUpper Then
                                    dgvCellCombo1 = gDgvCboOpportunities.Clone()
                                    dgvCellCombo1.Sorted = True
                                    If dgvCellCombo1.Items.Contains(drMap("Table Fields").ToString) Then dgvCellCombo1.Value = drMap("Table Fields").ToString
                                    dgvrGo.Cells.Add(dgvCellCombo1)
                                Else

                                    ' A mapping whose three text values are all empty gets no
                                    ' field cell at all, so its checkbox becomes the third cell of
                                    ' the row.
                                    If (drMap("Excel Fields").ToString = "") And (drMap("Table Name").ToString = "") And (drMap("Table Fields").ToString = "") Then
                                    Else
                                        dgvCellCombo1 = gDgvCboField.Clone()
                                        dgvCellCombo1.Sorted = True
                                        If dgvCellCombo1.Items.Contains(drMap("Table Fields").ToString) Then dgvCellCombo1.Value = drMap("Table Fields").ToString
                                        dgvrGo.Cells.Add(dgvCellCombo1)
                                    End If
                                End If
                            End If
                        End If
                    End If
                    Try
                        Dim dgvCellCheck As New DataGridViewCheckBoxCell
                        ' Only the text "True", in any letter case, checks the key box; any other
                        ' value, including empty, leaves it cleared.
                        If drMap("Key").ToString.ToUpper = "True".ToUpper Then
                            dgvCellCheck.Value = True
                        Else
                            dgvCellCheck.Value = False
                        End If
                        dgvrGo.Cells.Add(dgvCellCheck)
                    Catch ex As Exception

                    End Try
                    ' Inserting at the current row count appends, so grid rows keep the order of
                    ' the saved map.
                    Me.DataGridView1.Rows.Insert(Me.DataGridView1.Rows.Count, dgvrGo)
                Next
            End If
            Return True
        Catch ex As Exception
            If LogFile Then Log("--------------ERROR----------------------------------------------------")
            If LogFile Then Log(ex.Message)
            If LogFile Then Log(ex.StackTrace)
            If LogFile Then Log("-----------------------------------------------------------------------")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Finds a contact whose fields all match. Fields holds ContactFieldDescriptor items and Values
    ''' holds the value at the same index. Any exception, such as an empty Fields list or fewer
    ''' values than fields, is logged and the function returns Nothing.
    ''' </summary>
    Function GetContactbyCriteria(ByVal Fields As ArrayList, ByVal Values As ArrayList) As Act.Framework.Contacts.Contact
        Try
            Dim cList As ContactList
            Dim ctLookup As ContactLookup
            Dim arrCrit(Fields.Count - 1) As Criteria
            Dim ilCount As Integer = 0

            For Each field As ContactFieldDescriptor In Fields
                ' A blank or whitespace value matches contacts whose field is null, not an
                ' empty-string comparison.
                If Values(ilCount).ToString.Trim = "" Then
                    arrCrit(ilCount) = New Criteria(LogicalOperator.And, 0, 0, HostFramework.Lookups.GetCriteriaColumn(field), Lookups.OperatorEnum.IsNullValue, Lookups.ValueEnum.StringValue)
                Else
                    arrCrit(ilCount) = New Criteria(LogicalOperator.And, 0, 0, HostFramework.Lookups.GetCriteriaColumn(field), Lookups.OperatorEnum.EqualTo, Values(ilCount))
                End If
                ilCount = ilCount + 1
            Next

            ' The criteria are chained with And, and the last one is switched to End to close the
            ' chain. Example: Name "Ann", City "" gives Name = Ann And City is null End.
            If arrCrit(arrCrit.Length - 1).LogicalOperator = LogicalOperator.And Then arrCrit(arrCrit.Length - 1).LogicalOperator = LogicalOperator.End
            ctLookup = HostFramework.Lookups.LookupContactsReplace(arrCrit, True, True)
            cList = ctLookup.GetContacts(Nothing)
            If cList.Count = 0 Then
                Return Nothing
            Else
                ' With several matches only the first one returned by the lookup is used.
                Return cList.Item(0)
            End If
        Catch ex As Exception
            LogError.Write(ex, "GetContactbyCriteria")
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Finds a contact by comparing only Values(0) with the OakMergeID column through a direct SQL
    ''' query. Fields is not read.
    ''' </summary>
    Function GetContactbySQL(ByVal Fields As ArrayList, ByVal Values As ArrayList) As Act.Framework.Contacts.Contact
        Try
            ' Single quotes are removed from the value before it is placed inside the quoted SQL
            ' literal, so O'Neil is searched for as ONeil.
            Dim arrGuid As ArrayList = SQL.getSQLGuids(HostFramework, Utilities.GallanexEnumorators.EntityDataMode.Sql, "Select [CONTACTID] FROM CONTACT WHERE [OakMergeID]  = '" & Values(0).ToString.Replace("'", "") & "'", 1)
            If arrGuid.Count > 0 Then
                Dim contGui(0) As Guid
                contGui(0) = arrGuid.Item(0)
                ' Only the first returned GUID is used, and the full contact is then loaded by
                ' that ID through the host framework.
                Return HostFramework.Contacts.GetContactsByID(Nothing, contGui).Item(0)
            Else
                Return Nothing
            End If
        Catch ex As Exception
            LogError.Write(ex, "GetContactbySQL")
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Same matching rules as GetContactbyCriteria, applied to CompanyFieldDescriptor items: blank
    ''' values match null fields and every other value must be equal. All criteria are And-ed with
    ''' End on the last, and the first match wins.
    ''' </summary>
    Function GetCompanybyCriteria(ByVal Fields As ArrayList, ByVal Values As ArrayList) As Act.Framework.Companies.Company
        Try
            Dim cList As Act.Framework.Companies.CompanyList
            Dim ctLookup As CompanyLookup
            Dim arrCrit(Fields.Count - 1) As Criteria
            Dim ilCount As Integer = 0

            For Each field As CompanyFieldDescriptor In Fields
                If Values(ilCount).ToString.Trim = "" Then
                    arrCrit(ilCount) = New Criteria(LogicalOperator.And, 0, 0, HostFramework.Lookups.GetCriteriaColumn(field), Lookups.OperatorEnum.IsNullValue, Lookups.ValueEnum.StringValue)
                Else
                    arrCrit(ilCount) = New Criteria(LogicalOperator.And, 0, 0, HostFramework.Lookups.GetCriteriaColumn(field), Lookups.OperatorEnum.EqualTo, Values(ilCount))
                End If
                ilCount = ilCount + 1
            Next

            If arrCrit(arrCrit.Length - 1).LogicalOperator = LogicalOperator.And Then arrCrit(arrCrit.Length - 1).LogicalOperator = LogicalOperator.End
            ctLookup = HostFramework.Lookups.LookupCompaniesReplace(arrCrit)
            cList = ctLookup.GetCompanies(Nothing)
            If cList.Count = 0 Then
                Return Nothing
            Else
                Return cList.Item(0)
            End If
        Catch ex As Exception
            LogError.Write(ex, "GetCompanybyCriteria")
        End Try
        Return Nothing
    End Function

#End Region

End Class
