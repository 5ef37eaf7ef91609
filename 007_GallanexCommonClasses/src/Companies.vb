' Builds and fills company data for the host CRM framework: a COMPANY table schema read over
' OleDb, data rows filled from a company record's field descriptors, a company picker dialog,
' field-descriptor lookups, merge-field lists, formatted single-field values and grid column
' layouts. Every field-based member walks HostFramework.Companies field descriptors, and
' GetCompanyFieldDescriptorByANY chains the four single-key lookups so both GetTableValue and
' outside callers accept loose field names. GetDataTableSchemaOnly should run before
' PopulateCompanyDataRow, so the target row already has the prefixed columns that the generic case
' checks for. No state is shared between calls.
Imports System.Windows.Forms
Imports Janus.Windows.GridEX
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.GridEx.GridExFunctions
Imports Gallanex.Common.Classes.Objects
Imports Gallanex.Common.Views

''' <summary>
''' All members are Shared, so the class is used without an instance and keeps no data between
''' calls.
''' </summary>
Public Class Companies

    '--------------------------------------------------------------------------------------------
    'Purpose: Return a datatable with the SCHEMA set
    'Note   : It is important to set a datatable with the schema set and data to be added. First
    '         this function should be executed and then another function that reads through
    '         the recordset can be run.
    '--------------------------------------------------------------------------------------------
    Shared Function GetDataTableSchemaOnly(ByVal CurrentConnectionString As String) As System.Data.DataTable
        ' Declared outside the Try so the Finally block in non-DEBUG builds can close whichever of
        ' the two was actually created.
        Dim cn As System.Data.OleDb.OleDbConnection = Nothing
        Dim dr As System.Data.OleDb.OleDbDataReader = Nothing
#If Not DEBUG Then
    Try
#End If

        Dim cmd As System.Data.OleDb.OleDbCommand
        Dim dt As System.Data.DataTable

        Dim dc As System.Data.DataColumn
        Dim dataRow As System.Data.DataRow


        Dim sColumnName As String

        cn = New System.Data.OleDb.OleDbConnection()
        cmd = New System.Data.OleDb.OleDbCommand()
        cn.ConnectionString = CurrentConnectionString
        cn.Open()
        cmd.Connection = cn
        cmd.CommandText = "SELECT * FROM COMPANY"

        ' SchemaOnly returns column metadata without fetching any COMPANY rows, so the query stays
        ' cheap on a large table.
        dr = cmd.ExecuteReader(CommandBehavior.SchemaOnly)

        ' Each row of the schema table describes one result column, with ColumnName, DataType,
        ' IsUnique, AllowDBNull and IsAutoIncrement read below.
        dt = dr.GetSchemaTable()

        ' The result is named COMPANY and has no rows; callers add rows to it afterwards.
        GetDataTableSchemaOnly = New System.Data.DataTable("COMPANY")

        Dim Columns As New List(Of DataColumn)

        If Not dt Is Nothing Then
            For Each dataRow In dt.Rows
                sColumnName = Convert.ToString(dataRow("ColumnName"))
                ' The column takes the provider's .NET type, so values later copied in by
                ' PopulateCompanyDataRow must convert to that type.
                dc = New System.Data.DataColumn(sColumnName, CType(dataRow("DataType"), System.Type))

                dc.Unique = CType(dataRow("IsUnique"), Boolean)
                dc.AllowDBNull = CType(dataRow("AllowDBNull"), Boolean)
                dc.AutoIncrement = CType(dataRow("IsAutoIncrement"), Boolean)
                Columns.Add(dc)

                ' A column name already in the table is skipped, so a repeated name in the result
                ' set keeps only its first definition instead of making Columns.Add throw.
                If GetDataTableSchemaOnly.Columns(sColumnName) Is Nothing Then
                    GetDataTableSchemaOnly.Columns.Add(dc)
                End If

            Next
        End If

        ' These closes run in every build; in non-DEBUG builds the Finally block closes the reader
        ' and connection again, which also covers the failure path.
        dr.Close()
        cn.Close()
#If Not DEBUG Then
    Catch ex As Exception
        ' Rethrowing with Throw ex resets the stack trace to this method.
        Throw ex
    Finally
        If dr IsNot Nothing Then dr.Close()
        If cn IsNot Nothing Then cn.Close()
    End Try
#End If
    End Function

    ''' <summary>
    ''' cRow is filled in place; column names are TablePrefix plus the descriptor's ColumnName, so
    ''' prefix "C_" and column CITY write into "C_CITY".
    ''' </summary>
    Shared Sub PopulateCompanyDataRow(ByVal HostFramework As Act.Framework.ActFramework, ByVal Company As Act.Framework.Companies.Company, ByRef cRow As System.Data.DataRow, ByVal TablePrefix As String, ByVal RTFBox As RichTextBox)
#If Not DEBUG Then
    Try
#End If
        ' In non-DEBUG builds this exception is caught by the outer Catch and only logged, so the
        ' caller gets no error and an unchanged row.
        If Company Is Nothing Then
            Throw New Exception("PopulateCompanyDataRow - Company can not be empty")
        End If

        Dim cField As Act.Framework.Companies.CompanyFieldDescriptor
        Dim fdes() As Act.Framework.ComponentModel.DBFieldDescriptor


        fdes = HostFramework.Companies.GetFieldDescriptors()

        For Each cField In fdes
            Try
                ' Fields whose value is Nothing are skipped, leaving the row's existing value,
                ' normally DBNull, in place.
                If Not cField.GetValue(Company) Is Nothing Then
                    Select Case cField.ACTFieldType
                        Case Act.Framework.Database.FieldDataType.RTF
                            ' RTF content is stored as plain text converted through the caller's
                            ' RichTextBox; unlike the generic case, there is no check that the
                            ' column exists, so a missing column raises an error that the
                            ' per-field Catch logs.
                            cRow(TablePrefix & cField.ColumnName) = RTF.ConvertRTFtoTXT(CType(cField.GetValue(Company), String), RTFBox)
                            Exit Select
                        Case Act.Framework.Database.FieldDataType.Picture
                            Using oStream As New System.IO.MemoryStream
                                ' Save is called late-bound on the returned value, so this relies
                                ' on the value being an image; the bitmap bytes become a byte
                                ' array in the row.
                                cField.GetValue(Company).Save(oStream, System.Drawing.Imaging.ImageFormat.Bmp)
                                cRow(TablePrefix & cField.ColumnName) = oStream.ToArray()
                            End Using
                            Exit Select
                        Case Else
                            ' Only columns present in the row's table are written, so a row from a
                            ' partial schema simply ignores the other fields.
                            If Not cRow.Table.Columns(TablePrefix & cField.ColumnName) Is Nothing Then
                                cRow(TablePrefix & cField.ColumnName) = cField.GetValue(Company)
                            End If
                    End Select
                End If
            Catch ex As Exception
                ' A failure on one field is logged and the loop goes on, so a single bad field
                ' does not stop the rest of the row from being filled.
                LogError.Write(ex, "PopulateCompanyDataRow:cField")
            End Try

        Next
#If Not DEBUG Then
    Catch ex As Exception
        LogError.Write(ex, "PopulateCompanyDataRow")
    End Try
#End If
    End Sub

    ''' <summary>
    ''' Shows a modal company picker seeded with cCompanyList and returns the user's selection on
    ''' OK, or Nothing for any other dialog result.
    ''' </summary>
    Shared Function GetCompanies(HostFramework As Act.Framework.ActFramework, cCompanyList As Act.Framework.Companies.CompanyList, sEntityType As String) As Act.Framework.Companies.CompanyList
#If Not DEBUG Then
    Try
#End If
        ' Using disposes the form after the Return value has been read, so SelectedCompanies must
        ' be fetched before the block ends, as it is here.
        Using frm As New frmSelectGroupCompany(HostFramework, sEntityType)
            frm.SelectedCompanies = cCompanyList
            frm.SelectedEntityType = frmSelectGroupCompany.EntityType.Companies
            If frm.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                Return frm.SelectedCompanies
            Else
                Return Nothing
            End If
        End Using
#If Not DEBUG Then
    Catch ex As Exception
        Throw ex
    End Try
#End If
    End Function
    ''' <summary>
    ''' Resolves a loosely written field name by trying alias, display name, column name and
    ''' descriptor Name in that order, all without regard to case; the first hit is returned.
    ''' </summary>
    Shared Function GetCompanyFieldDescriptorByANY(sFieldName As String, HostFramework As Act.Framework.ActFramework) As Act.Framework.Companies.CompanyFieldDescriptor
        Try
            Dim fdes As Act.Framework.Companies.CompanyFieldDescriptor = Nothing
            Dim TABLENAME As String
            Dim FIELDNAME As String

            ' A leading "Company " in any case is cut at the first space, so "Company
            ' TBL_COMPANY.CITY" becomes "TBL_COMPANY.CITY" before the next step.
            If sFieldName.ToUpper().StartsWith("COMPANY ") Then
                sFieldName = sFieldName.Substring(sFieldName.IndexOf(" ") + 1)
            End If

            ' Twelve characters is the length of "TBL_COMPANY.", so "TBL_COMPANY.CITY" or
            ' "tbl_company.city" leaves just the field part.
            If sFieldName.ToUpper().StartsWith("TBL_COMPANY.") Then
                sFieldName = sFieldName.Substring(12)
            End If

            ' fdes is always Nothing here; each later step runs only if the previous lookup failed
            ' and otherwise returns at once.
            If fdes Is Nothing Then
                fdes = GetCompanyFieldDescriptorByAlias(HostFramework, sFieldName)
            End If

            If fdes Is Nothing Then
                fdes = GetCompanyFieldDescriptorByDisplayName(HostFramework, sFieldName)
            Else
                Return fdes
            End If

            If fdes Is Nothing Then
                fdes = GetCompanyFieldDescriptorByColumnName(HostFramework, sFieldName)
            Else
                Return fdes
            End If

            If fdes Is Nothing Then
                fdes = GetCompanyFieldDescriptorByDataMember(HostFramework, sFieldName)
            Else
                Return fdes
            End If


            'TBL_COMPANY.COMPANYNAME

            If fdes Is Nothing Then
                Try
                    ' For a name such as "OTHER.CITY", everything after the first dot is tried as
                    ' a column name; TABLENAME is computed but does not affect the lookup.
                    If sFieldName.IndexOf(".") <> -1 Then
                        TABLENAME = sFieldName.Substring(0, sFieldName.IndexOf("."))
                        FIELDNAME = sFieldName.Substring(sFieldName.IndexOf(".") + 1)

                        If fdes Is Nothing Then
                            fdes = GetCompanyFieldDescriptorByColumnName(HostFramework, FIELDNAME)
                        End If
                    End If

                    If fdes Is Nothing Then
                        ' This check is case-sensitive and runs on the already trimmed name, so it
                        ' only matches when "COMPANY " is still present after the earlier prefix
                        ' removal.
                        If sFieldName.StartsWith("COMPANY ") Then
                            fdes = GetCompanyFieldDescriptorByColumnName(HostFramework, sFieldName.Substring(8))
                        End If
                    End If
                    If fdes Is Nothing Then
                        If sFieldName.StartsWith("COMPANY ") Then
                            fdes = GetCompanyFieldDescriptorByDataMember(HostFramework, sFieldName.Substring(8))
                        End If
                    End If
                    If fdes Is Nothing Then
                        If sFieldName.StartsWith("COMPANY ") Then
                            fdes = GetCompanyFieldDescriptorByDisplayName(HostFramework, sFieldName.Substring(8))
                        End If
                    End If
                Catch ex As Exception
                End Try
            Else
                Return fdes
            End If

            If fdes Is Nothing Then
                Return Nothing
            Else
                Return fdes
            End If
        Catch ex As Exception
            ' Any other error, such as a Nothing sFieldName failing on ToUpper, goes to the caller
            ' with its stack trace kept.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Linear scan comparing upper-cased column names; the first match is returned, or Nothing when
    ''' none matches.
    ''' </summary>
    Shared Function GetCompanyFieldDescriptorByColumnName(HostFramework As Act.Framework.ActFramework, sColumnName As String) As Act.Framework.Companies.CompanyFieldDescriptor
        Dim CompanyFieldDescriptor As Act.Framework.Companies.CompanyFieldDescriptor


        For Each CompanyFieldDescriptor In HostFramework.Companies.GetFieldDescriptors
            If sColumnName.ToUpper = CompanyFieldDescriptor.ColumnName.ToUpper Then
                Return CompanyFieldDescriptor
            End If
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Descriptors without an alias are skipped, so an alias search can never match a field that
    ''' has none.
    ''' </summary>
    Shared Function GetCompanyFieldDescriptorByAlias(HostFramework As Act.Framework.ActFramework, sAlias As String) As Act.Framework.Companies.CompanyFieldDescriptor
        Dim CompanyFieldDescriptor As Act.Framework.Companies.CompanyFieldDescriptor


        For Each CompanyFieldDescriptor In HostFramework.Companies.GetFieldDescriptors
            If CompanyFieldDescriptor.Alias IsNot Nothing Then
                If sAlias.ToUpper = CompanyFieldDescriptor.Alias.ToUpper Then
                    Return CompanyFieldDescriptor
                End If
            End If
        Next

        Return Nothing
    End Function
    ''' <summary>
    ''' AndAlso skips descriptors whose DisplayName is Nothing before any comparison is made.
    ''' </summary>
    Shared Function GetCompanyFieldDescriptorByDisplayName(HostFramework As Act.Framework.ActFramework, sDisplayName As String) As Act.Framework.Companies.CompanyFieldDescriptor
        Dim CompanyFieldDescriptor As Act.Framework.Companies.CompanyFieldDescriptor


        For Each CompanyFieldDescriptor In HostFramework.Companies.GetFieldDescriptors
            If CompanyFieldDescriptor.DisplayName IsNot Nothing AndAlso sDisplayName.ToUpper = CompanyFieldDescriptor.DisplayName.ToUpper Then
                Return CompanyFieldDescriptor
            End If
        Next

        Return Nothing
    End Function
    ''' <summary>
    ''' Compares against the descriptor's Name property, which the lookup chain treats as the data
    ''' member name.
    ''' </summary>
    Shared Function GetCompanyFieldDescriptorByDataMember(HostFramework As Act.Framework.ActFramework, sDatamember As String) As Act.Framework.Companies.CompanyFieldDescriptor
        Dim CompanyFieldDescriptor As Act.Framework.Companies.CompanyFieldDescriptor


        For Each CompanyFieldDescriptor In HostFramework.Companies.GetFieldDescriptors
            If sDatamember.ToUpper = CompanyFieldDescriptor.Name.ToUpper Then
                Return CompanyFieldDescriptor
            End If
        Next

        Return Nothing
    End Function
    Shared Function GetCompanyListByIDs(HostFramework As Act.Framework.ActFramework, SortCriteria As Act.Shared.Collections.SortCriteria(), CompanyKeys As Guid()) As Act.Framework.Companies.CompanyList
        ' Passes the sort criteria and keys straight to the framework and returns its list
        ' unchanged.
        Return HostFramework.Companies.GetCompaniesByID(SortCriteria, CompanyKeys)
    End Function
    Shared Function GetCompanyByGuid(HostFramework As Act.Framework.ActFramework, Guid As Guid) As Act.Framework.Companies.Company
        Try

            ' A one-element key array is used so the list lookup can serve a single-record fetch;
            ' no sort order is given.
            Dim cCompanyList As Act.Framework.Companies.CompanyList = HostFramework.Companies.GetCompaniesByID(Nothing, New Guid() {Guid})

            If cCompanyList.Count > 0 Then
                Return cCompanyList.Item(0)
            Else
                Return Nothing
            End If
        Catch ex As Exception
            ' Errors are logged and Nothing is returned, so callers see the same result for a
            ' failure as for an unknown key.
            LogError.Write(ex, "GetCompanyByGuid")
        End Try

        Return Nothing
    End Function

    ''' <summary>
    ''' Overload with the arguments in the other order; it only forwards.
    ''' </summary>
    Shared Function GetCompanyMergeFields(HostFramework As Act.Framework.ActFramework, lShowColumnNames As Boolean) As ArrayList
        Return GetCompanyMergeFields(lShowColumnNames, HostFramework)
    End Function

    Shared Function GetCompanyMergeFields(lShowColumnNames As Boolean, ACTFM As Act.Framework.ActFramework) As ArrayList
        Dim ret As New ArrayList
        Dim fdesList() As Act.Framework.ComponentModel.DBFieldDescriptor = ACTFM.Companies.GetFieldDescriptors()

        For Each fdes_Base As Act.Framework.ComponentModel.DBFieldDescriptor In fdesList
            ' Each descriptor is cast to CompanyFieldDescriptor, so a descriptor of any other type
            ' raises InvalidCastException and ends the method.
            Dim fdes As Act.Framework.Companies.CompanyFieldDescriptor = CType(fdes_Base, Act.Framework.Companies.CompanyFieldDescriptor)

            ' Fields without a display name get no merge field.
            If fdes.DisplayName IsNot Nothing Then
                If lShowColumnNames Then
                    ' With column names shown, the caption reads as display name, table and
                    ' column, e.g. "City [T.CITY]" for display name City, table T and column CITY;
                    ' the other arguments are the same in both branches.
                    ret.Add(New ObjectMergeField(fdes.ColumnName, fdes.DisplayName & " [" & fdes.TableName & "." & fdes.ColumnName & "]", fdes.ColumnName, fdes.DisplayName, fdes.Alias, fdes.TableName))
                Else
                    ret.Add(New ObjectMergeField(fdes.ColumnName, fdes.DisplayName, fdes.ColumnName, fdes.DisplayName, fdes.Alias, fdes.TableName))
                End If
            End If
        Next

        Return ret
    End Function


    ''' <summary>
    ''' Returns one company field as display text; an empty result is replaced by
    ''' sEmptyReturnStringValue, and any failure is reported as ACTFieldNotFound for the company
    ''' table.
    ''' </summary>
    Shared Function GetTableValue(HostFramework As Act.Framework.ActFramework, ByVal FieldName As String, ByVal CurrentCompany As Act.Framework.Companies.Company, ByVal sEmptyReturnStringValue As String) As String
        Try
            Dim ACTFD As Act.Framework.Companies.CompanyFieldDescriptor
            Dim sTempValue As String

            sTempValue = String.Empty

            Try
                ' A lookup error and a Nothing result both become the same ACTFieldNotFound, so
                ' callers cannot tell them apart.
                ACTFD = GetCompanyFieldDescriptorByANY(FieldName, HostFramework)
            Catch ex As Exception
                Throw New ExceptionCustom.ACTFieldNotFound("ACT field was not found: ", FieldName, ACTData.ACTTableName.TBL_COMPANY.ToString())
            End Try

            If ACTFD Is Nothing Then
                Throw New ExceptionCustom.ACTFieldNotFound("ACT field was not found: ", FieldName, ACTData.ACTTableName.TBL_COMPANY.ToString())
            End If


            Dim sValue As String
            Dim dValue As DateTime
            Dim iValue As Integer
            Dim bValue As Boolean

            sValue = Nothing
            dValue = Nothing
            iValue = Nothing
            bValue = False

            Select Case ACTFD.ACTFieldType
                ' The cast here sits outside the inner Try, so a value that is not a date reaches
                ' the outer Catch and is reported as ACTFieldNotFound.
                Case Act.Framework.Database.FieldDataType.Date
                    dValue = CType(ACTFD.GetValue(CurrentCompany), DateTime)
                    Try
                        ' DateTime.MinValue is treated as "no date" and yields an empty string,
                        ' which later turns into the caller's empty value.
                        If dValue = DateTime.MinValue Then
                            sTempValue = ""
                        Else
                            sTempValue = dValue.ToLongDateString
                        End If
                    Catch ex As Exception

                    End Try

                    Exit Select
                Case Act.Framework.Database.FieldDataType.DateAndTime
                    Try
                        dValue = CType(ACTFD.GetValue(CurrentCompany), DateTime)
                        If dValue = DateTime.MinValue Then
                            sTempValue = ""
                        Else
                            ' Only the long date is rendered; the time part of the value is
                            ' dropped.
                            sTempValue = dValue.ToLongDateString
                        End If
                    Catch ex As Exception

                    End Try

                    Exit Select
                Case Act.Framework.Database.FieldDataType.TimeStamp
                    Try
                        dValue = CType(ACTFD.GetValue(CurrentCompany), DateTime)
                        If dValue = DateTime.MinValue Then
                            sTempValue = ""
                        Else
                            ' The value is shifted to UTC and then turned into its default string
                            ' form by implicit conversion.
                            sTempValue = dValue.ToUniversalTime
                        End If
                    Catch ex As Exception

                    End Try

                    Exit Select
                Case Act.Framework.Database.FieldDataType.Time
                    Try
                        dValue = CType(ACTFD.GetValue(CurrentCompany), DateTime)
                        If dValue = DateTime.MinValue Then
                            sTempValue = ""
                        Else
                            sTempValue = dValue.ToLongTimeString
                        End If
                    Catch ex As Exception

                    End Try

                    Exit Select
                Case Act.Framework.Database.FieldDataType.ShortCompanyString, Act.Framework.Database.FieldDataType.EmailAddress, Act.Framework.Database.FieldDataType.Phone, Act.Framework.Database.FieldDataType.WebSite
                    Try
                        sValue = CType(ACTFD.GetValue(CurrentCompany), String)

                        ' In VB, = Nothing is true for both Nothing and "", so an empty text
                        ' leaves sTempValue empty and the default value applies.
                        If sValue = Nothing Then
                            sValue = ""
                        Else
                            sTempValue = sValue
                        End If

                    Catch ex As Exception

                    End Try

                    Exit Select
                Case Act.Framework.Database.FieldDataType.Amount
                    Try
                        sValue = CType(ACTFD.GetValue(CurrentCompany), String)

                        If sValue = Nothing Then
                            sTempValue = ""
                        Else
                            sTempValue = sValue
                        End If

                    Catch ex As Exception

                    End Try

                    Exit Select
                Case Act.Framework.Database.FieldDataType.RTF
                    Try
                        sValue = CType(ACTFD.GetValue(CurrentCompany), String)

                        If sValue = Nothing Then
                            sTempValue = ""
                        Else
                            sTempValue = sValue
                        End If

                    Catch ex As Exception

                    End Try

                    Exit Select
                Case Act.Framework.Database.FieldDataType.Integer
                    Try
                        iValue = CType(ACTFD.GetValue(CurrentCompany), Integer)
                        ' Zero is treated as empty, so a real value of 0 shows as
                        ' sEmptyReturnStringValue, e.g. "N/A" if that was passed.
                        If iValue = 0 Then
                            sTempValue = ""
                        Else
                            sTempValue = iValue.ToString
                        End If
                    Catch ex As Exception

                    End Try

                    Exit Select
                Case Act.Framework.Database.FieldDataType.Money
                    Try
                        ' The amount keeps its cents; "c" applies the current culture's currency
                        ' format.
                        Dim mValue As Decimal = CType(ACTFD.GetValue(CurrentCompany), Decimal)
                        If mValue = 0 Then
                            sTempValue = ""
                        Else
                            sTempValue = mValue.ToString("c")
                        End If
                    Catch ex As Exception

                    End Try

                    Exit Select
                Case Act.Framework.Database.FieldDataType.Number
                    Try
                        Dim nValue As Decimal = CType(ACTFD.GetValue(CurrentCompany), Decimal)
                        If nValue = 0 Then
                            sTempValue = ""
                        Else
                            sTempValue = nValue.ToString()
                        End If
                    Catch ex As Exception

                    End Try

                    Exit Select
                Case Act.Framework.Database.FieldDataType.AutoNumber
                    Try
                        iValue = CType(ACTFD.GetValue(CurrentCompany), Integer)
                        If iValue = 0 Then
                            sTempValue = ""
                        Else
                            ' The "d" format prints the plain integer digits, so 42 becomes "42".
                            sTempValue = iValue.ToString("d")
                        End If
                    Catch ex As Exception

                    End Try

                    Exit Select
                Case Act.Framework.Database.FieldDataType.Picture
                    ' Pictures have no text form, so the result is always the empty value.
                    Exit Select
                Case Act.Framework.Database.FieldDataType.PickList
                    Try
                        sValue = CType(ACTFD.GetValue(CurrentCompany), String)

                        If sValue = Nothing Then
                            sTempValue = ""
                        Else
                            sTempValue = sValue
                        End If

                    Catch ex As Exception

                    End Try

                    Exit Select
                Case Act.Framework.Database.FieldDataType.ComboBox
                    Try
                        sValue = CType(ACTFD.GetValue(CurrentCompany), String)

                        If sValue = Nothing Then
                            sTempValue = ""
                        Else
                            sTempValue = sValue
                        End If

                    Catch ex As Exception

                    End Try

                    Exit Select
                Case Act.Framework.Database.FieldDataType.Boolean
                    Try
                        bValue = CType(ACTFD.GetValue(CurrentCompany), Boolean)

                        ' Booleans always give "False" or "True" and so never fall back to the
                        ' empty value unless the cast fails.
                        If Not bValue Then
                            sTempValue = "False"
                        Else
                            sTempValue = bValue.ToString()
                        End If

                    Catch ex As Exception

                    End Try

                    Exit Select
                ' Types not listed produce no text and fall through to sEmptyReturnStringValue.
                Case Else
                    Try

                    Catch ex As Exception

                    End Try

                    Exit Select
            End Select

            ' The default is applied before the RTF check, so a default string that starts with
            ' "{\rtf" is also converted to plain text.
            If sTempValue = String.Empty Then
                sTempValue = sEmptyReturnStringValue
            End If

            If sTempValue.Length >= 5 Then
                ' Any value, of whatever field type, that begins with the RTF header is turned
                ' into plain text through a temporary RichTextBox, which is disposed afterwards.
                If sTempValue.Substring(0, 5) = "{\rtf" Then
                    Using RTFBox As New RichTextBox
                        RTFBox.Rtf = sTempValue
                        sTempValue = RTFBox.Text
                    End Using
                Else
                    'This is Text
                    sTempValue = sTempValue
                End If
            End If

            ' Checked again because RTF holding no visible text converts to an empty string.
            If sTempValue = String.Empty Then
                sTempValue = sEmptyReturnStringValue
            End If

            Return sTempValue
        Catch ex As Exception
            ' Every error, including the ACTFieldNotFound thrown above, is replaced by a new
            ' ACTFieldNotFound with the same message, field name and table.
            Throw New ExceptionCustom.ACTFieldNotFound("ACT field was not found: ", FieldName, ACTData.ACTTableName.TBL_COMPANY.ToString())
        End Try
    End Function

    ''' <summary>
    ''' Add conditioned columns to a grid, using reasonable defaults.
    ''' </summary>
    ''' <param name="HostFramework">ACT framework</param>
    ''' <param name="GridEx">Target gridex to which the columns will be added.</param>
    ''' <param name="lVisible">Whether the added columns will be visible or not.</param>
    Shared Sub AddColumnsForDefaultLayout(HostFramework As Act.Framework.ActFramework, GridEx As Janus.Windows.GridEX.GridEX, ByVal lVisible As Boolean)
        Try


            ' All eleven columns use the ShortCompanyString type and the table name "COMPANY";
            ' each call passes the same key in both name arguments and a readable caption last.
            GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.ShortCompanyString, "COMPANY", "COMPANY", "COMPANY", "Company", lVisible)
            GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.ShortCompanyString, "COMPANY", "Phone", "Phone", "Phone", lVisible)
            GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.ShortCompanyString, "COMPANY", "ADDRESS_1", "ADDRESS_1", "Address 1", lVisible)
            GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.ShortCompanyString, "COMPANY", "ADDRESS_2", "ADDRESS_2", "Address 2", lVisible)
            GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.ShortCompanyString, "COMPANY", "CITY", "CITY", "City", lVisible)
            GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.ShortCompanyString, "COMPANY", "STATE", "STATE", "State", lVisible)
            GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.ShortCompanyString, "COMPANY", "ZIP_CODE", "ZIP_CODE", "Postal Code", lVisible)
            GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.ShortCompanyString, "COMPANY", "WEB_SITE", "WEB_SITE", "Web", lVisible)
            GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.ShortCompanyString, "COMPANY", "INDUSTRY", "INDUSTRY", "Industry", lVisible)
            GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.ShortCompanyString, "COMPANY", "ID/STATUS", "ID/STATUS", "ID/Status", lVisible)
            GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.ShortCompanyString, "COMPANY", "Record Manager", "Record Manager", "Record Manager", lVisible)

        Catch ex As Exception
            ' Throw ex rethrows with the stack trace reset to this method.
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Add grid columns, checking the ACT field descriptors.
    ''' </summary>
    ''' <param name="HostFramework">ACT framework</param>
    ''' <param name="GridEx">Target gridex to which the columns will be added.</param>
    ''' <param name="lVisible">Whether the added columns will be visible or not.</param>
    Public Shared Sub AddColumnsFromFieldDescriptors(HostFramework As Act.Framework.ActFramework, GridEx As Janus.Windows.GridEX.GridEX, ByVal lVisible As Boolean)
        ' Existing column captions are left as they are in this overload.
        AddColumnsFromFieldDescriptors(HostFramework, GridEx, lVisible, False)
    End Sub

    ''' <summary>
    ''' Add grid columns, checking the ACT field descriptors, optionally updating the gridex column captions from the field descriptors.
    ''' </summary>
    ''' <param name="HostFramework">ACT framework</param>
    ''' <param name="GridEx">Target gridex to which the columns will be added.</param>
    ''' <param name="lVisible">Whether the added columns will be visible or not.</param>
    ''' <param name="lUpdateCaption">Whether or not to update the captions of existing gridex columns based based on the ACT field descriptors.</param>
    Public Shared Sub AddColumnsFromFieldDescriptors(HostFramework As Act.Framework.ActFramework, GridEx As Janus.Windows.GridEX.GridEX, ByVal lVisible As Boolean, ByVal lUpdateCaption As Boolean)
        Try
            Dim oFieldDescriptor As Act.Framework.Companies.CompanyFieldDescriptor


            ' A COMPANYID column is always added and always hidden, whatever lVisible says.
            GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.ShortCompanyString, "COMPANY", "COMPANYID", "COMPANYID", "COMPANYID", False)

            ' One column per company field descriptor, using DisplayName as both the key and the
            ' caption and Alias as the second name, with lUpdateCaption passed through.
            For Each oFieldDescriptor In HostFramework.Companies.GetCompanyFieldDescriptors
                GridExColumnCreate(GridEx, oFieldDescriptor.ACTFieldType, "COMPANY", oFieldDescriptor.DisplayName, oFieldDescriptor.Alias, oFieldDescriptor.DisplayName, lVisible, lUpdateCaption)
            Next

        Catch ex As Exception
            Throw
        End Try
    End Sub
End Class
