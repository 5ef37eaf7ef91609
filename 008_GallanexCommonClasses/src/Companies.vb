' Shared helpers that connect the Act framework's company records to the program's data tables,
' grids and merge lists. Field lookups go through GetCompanyFieldDescriptorByANY, which tries
' several name forms in a fixed order and then falls back on the four single-key finders.
' GetTableValue uses the descriptor it returns to format one company value as text. GetContacts
' and GetOpportunities collect the IDs linked to a set of companies and return either those
' records or, on reverse lookup, every other record. The remaining methods build a column-only
' table from the database schema, copy field values into a data row, show a company picker and add
' grid columns. No state is kept between calls, and each lookup reads the framework's descriptors
' again.
Imports System.Data.OleDb
Imports Act.Framework
Imports Act.Framework.Companies
Imports Act.Framework.Contacts
Imports Act.Framework.Opportunities
Imports Act.Framework.Person
Imports Act.Shared
Imports Act.Shared.Collections
Imports Act.UI
Imports Act.UI.Reflection
Imports Gallanex.Common.Classes.ExceptionCustom
Imports Gallanex.Common.GridEx
Imports Janus.Windows.GridEX

Imports Gallanex.Common.Utilities
Imports Presentation = Act.Framework.Presentation
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.Views
Imports Gallanex.Common.Data
Imports Gallanex.Common.Classes.Objects

''' <summary>
''' Every member is Shared, so callers use the class without creating an instance.
''' </summary>
Public Class Companies

#Region "Shared Procedures"

    ''' <summary>
    ''' Collects the IDs of every contact tied to the given companies. Without reverse lookup it
    ''' returns those contacts; with reverse lookup it returns every contact in the database that is
    ''' not among them.
    ''' </summary>
    Public Overloads Shared Function GetContacts(ByVal HostFramework As ActFramework, ByVal companyList As CompanyList, ByVal lReverseLookup As Boolean) As ContactList

        Try
            '   get a generic list of company Guids from the database
            Dim aCompanyKeys(0) As Guid
            ' CompanyKeyCount is both the next free index and, after each ReDim Preserve, the
            ' array length. The array grows one slot per ID, so a contact reached through more
            ' than one list is stored more than once.
            Dim CompanyKeyCount As Integer = 0

            ' For each company, the direct, linked and static contact lists are all gathered. Each
            ' list is fetched twice: once for the Nothing test and again for the loop.
            For Each Company As Company In companyList
                If Company.GetContacts(Nothing) IsNot Nothing Then
                    For Each ct As Contact In Company.GetContacts(Nothing)
                        ReDim Preserve aCompanyKeys(CompanyKeyCount)
                        aCompanyKeys(CompanyKeyCount) = ct.ID
                        CompanyKeyCount += 1
                    Next
                End If

                If Company.GetLinkedContacts(Nothing) IsNot Nothing Then
                    For Each ct As Contact In Company.GetLinkedContacts(Nothing)
                        ReDim Preserve aCompanyKeys(CompanyKeyCount)
                        aCompanyKeys(CompanyKeyCount) = ct.ID
                        CompanyKeyCount += 1
                    Next
                End If

                If Company.GetStaticContacts(Nothing) IsNot Nothing Then
                    For Each ct As Contact In Company.GetStaticContacts(Nothing)
                        ReDim Preserve aCompanyKeys(CompanyKeyCount)
                        aCompanyKeys(CompanyKeyCount) = ct.ID
                        CompanyKeyCount += 1
                    Next
                End If


            Next

            ' On the forward path the gathered keys, duplicates included, go to
            ' Contacts.GetContactListByIDs with no sort criteria.
            If lReverseLookup = False Then
                Return Contacts.GetContactListByIDs(HostFramework, Nothing, aCompanyKeys)
            End If

            '   Reverse lookup logic
            Dim aAllContacts As ContactList = HostFramework.Contacts.GetContacts(Nothing)

            '   over allocate the number of array entries
            Dim aReverseLookupKeys(aAllContacts.Count) As Guid
            ' The key array has aAllContacts.Count + 1 slots, so the index stays in range even
            ' when no contact is linked. Slots past ReverseLookupCount are never filled, and the
            ' whole array is still passed on.
            Dim ReverseLookupCount As Integer = 0

            ' Each contact is checked against the whole key array, so the work grows with the
            ' number of contacts times the number of keys. Example: keys {c1, c2, c2} and contacts
            ' c1 to c5; c1 and c2 match and are skipped, so c3, c4 and c5 fill slots 0 to 2.
            For Each ct As Contact In aAllContacts
                Dim lFound As Boolean = False

                '   check if contact is linked to company
                For Each obj As Object In aCompanyKeys
                    If CType(obj, System.Guid) = ct.ID Then
                        lFound = True
                        Exit For
                    End If
                Next

                '   if id not found in the company contact list, add to the reverse lookup set 
                If lFound = False Then
                    Try
                        aReverseLookupKeys(ReverseLookupCount) = ct.ID
                        ReverseLookupCount += 1
                    Catch ex As Exception
                        Dim sS = "SS"
                    End Try
                End If
            Next

            ' Reverse results come straight from the framework's GetContactsByID, while the
            ' forward path goes through Contacts.GetContactListByIDs.
            Return HostFramework.Contacts.GetContactsByID(Nothing, aReverseLookupKeys)

        Catch ex As Exception
            ' Throw ex rethrows the same exception object but restarts its stack trace at this
            ' method.
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Follows the same steps as GetContacts, but for opportunities. Only each company's direct and
    ''' static opportunity lists are gathered; there is no linked list here.
    ''' </summary>
    Public Overloads Shared Function GetOpportunities(ByVal HostFramework As ActFramework, ByVal companyList As CompanyList, ByVal lReverseLookup As Boolean) As OpportunityList

        Try
            '   get a generic list of company Guids from the database
            Dim aCompanyKeys(0) As Guid
            ' Same growth rule as in GetContacts: one ReDim per ID, and duplicates are kept.
            Dim CompanyKeyCount As Integer = 0

            For Each Company As Company In companyList
                If Company.GetOpportunities(Nothing) IsNot Nothing Then
                    For Each opp As Opportunity In Company.GetOpportunities(Nothing)
                        ReDim Preserve aCompanyKeys(CompanyKeyCount)
                        aCompanyKeys(CompanyKeyCount) = opp.ID
                        CompanyKeyCount += 1
                    Next
                End If

                If Company.GetStaticOpportunities(Nothing) IsNot Nothing Then
                    For Each opp As Opportunity In Company.GetStaticOpportunities(Nothing)
                        ReDim Preserve aCompanyKeys(CompanyKeyCount)
                        aCompanyKeys(CompanyKeyCount) = opp.ID
                        CompanyKeyCount += 1
                    Next
                End If


            Next

            ' On the forward path the company opportunities are returned through
            ' Opportunities.GetOpportunityListByIDs.
            If lReverseLookup = False Then
                Return Opportunities.GetOpportunityListByIDs(HostFramework, Nothing, aCompanyKeys)
            End If

            '   Reverse lookup logic
            Dim aAllOpportunities As OpportunityList = HostFramework.Opportunities.GetOpportunities(Nothing)

            '   over allocate the number of array entries
            Dim aReverseLookupKeys(aAllOpportunities.Count) As Guid
            ' The array is sized from the full opportunity count plus one, so the write below
            ' cannot run past it.
            Dim ReverseLookupCount As Integer = 0

            ' Example: the companies hold o1 and o3, and the database holds o1 to o4; the reverse
            ' set becomes o2 and o4.
            For Each opp As Opportunity In aAllOpportunities
                Dim lFound As Boolean = False

                '   check if opportunity is linked to company
                For Each obj As Object In aCompanyKeys
                    If CType(obj, System.Guid) = opp.ID Then
                        lFound = True
                        Exit For
                    End If
                Next

                '   if id not found in the company opportunity list, add to the reverse lookup set 
                If lFound = False Then
                    Try
                        aReverseLookupKeys(ReverseLookupCount) = opp.ID
                        ReverseLookupCount += 1
                    Catch ex As Exception
                        Dim sS = "SS"
                    End Try
                End If
            Next

            ' Both paths return through Opportunities.GetOpportunityListByIDs; only the key array
            ' differs.
            Return Opportunities.GetOpportunityListByIDs(HostFramework, Nothing, aReverseLookupKeys)

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Runs SELECT * FROM COMPANY with CommandBehavior.SchemaOnly, so the provider returns column
    ''' metadata and no rows. Each schema row becomes a DataColumn that carries its type,
    ''' uniqueness, null rule and auto-increment flag. The result is an empty table named COMPANY.
    ''' </summary>
    Public Shared Function GetDataTableSchemaOnly(ByVal CurrentConnectionString As String) As DataTable
        '   get a data table with no actual data.  Basically read from the schema
        Dim cConn As New OleDbConnection
        Dim cRdr As OleDbDataReader = Nothing
        Try
            Dim cComm As New OleDbCommand

            cConn.ConnectionString = CurrentConnectionString

            cConn.Open()
            cComm.Connection = cConn

            cComm.CommandText = "SELECT * FROM COMPANY"

            ' With SchemaOnly, the reader is used only for GetSchemaTable; no data is read.
            cRdr = cComm.ExecuteReader(CommandBehavior.SchemaOnly)

            Dim SchemaTable As DataTable = cRdr.GetSchemaTable()

            Dim tReturn As New DataTable("COMPANY")
            Dim tCols As New List(Of DataColumn)

            If Not SchemaTable Is Nothing Then
                ' Each schema row names one column. When two rows share a name, only the first one
                ' becomes a table column.
                For Each DRow As DataRow In SchemaTable.Rows
                    Dim strColumnName As String = Convert.ToString(DRow("ColumnName"))
                    Dim objColumn As New DataColumn(strColumnName, CType(DRow("DataType"), Type))

                    objColumn.Unique = CType(DRow("IsUnique"), Boolean)
                    objColumn.AllowDBNull = CType(DRow("AllowDBNull"), Boolean)
                    objColumn.AutoIncrement = CType(DRow("IsAutoIncrement"), Boolean)

                    '   add our column to the build array ( we may need it later )
                    tCols.Add(objColumn)

                    '   add it to the data table only if the column name does not already exist ( such as company id )
                    If tReturn.Columns(strColumnName) Is Nothing Then tReturn.Columns.Add(objColumn)
                Next
            End If

            ' Closed here on success and again in Finally. Finally also runs when an error is
            ' rethrown, so the connection is released on both paths.
            cRdr.Close()
            cConn.Close()

            Return tReturn

        Catch ex As Exception
            Throw ex
        Finally
            If cRdr IsNot Nothing Then cRdr.Close()
            cConn.Close()
        End Try
    End Function

    '   the tableprefix is used as the column name when assigning values
    Public Shared Sub PopulateCompanyDataRow(ByVal HostFramework As ActFramework, ByVal Company As Company, ByRef cRow As DataRow, ByVal TablePrefix As String, _
                                    ByVal RTFBox As RichTextBox)
        ' Errors never reach the caller. A missing Company throws into the outer catch and is
        ' logged there. A failing field is logged by the inner catch, and the loop moves on to the
        ' next field.
        Try

            If Company Is Nothing Then
                Throw New Exception("PopulateCompanyDataRow - Company can not be empty")
            End If


            Dim aFields() As Act.Framework.ComponentModel.DBFieldDescriptor
            ' All framework field descriptors are walked. Each one is treated as a
            ' CompanyFieldDescriptor.
            aFields = HostFramework.Companies.GetFieldDescriptors
            Dim cField As CompanyFieldDescriptor

            Dim iRecord As Integer
            ' The target column is TablePrefix followed by the descriptor's ColumnName; for
            ' example, prefix "C_" and column NAME write to C_NAME.
            For iRecord = 0 To aFields.Length - 1
                cField = aFields(iRecord)

                '   add this field to our data row only if there is value to add.  We dont care there are now empty filelds in the data table.
                '   no need to transfer empty values from the master ACT database to our side

                Try
                    ' Fields whose value is Nothing are skipped, so the row keeps whatever it
                    ' already held for them.
                    If cField.GetValue(Company) IsNot Nothing Then

                        Select Case cField.ACTFieldType
                            ' Memo values pass through RTF.ConvertRTFtoTXT with the caller's
                            ' RichTextBox before they are stored.
                            Case FieldDataType.Memo
                                cRow(TablePrefix & cField.ColumnName) = RTF.ConvertRTFtoTXT(cField.GetValue(Company), RTFBox)
                            ' The image is saved as BMP into a memory stream through late-bound
                            ' calls, and the resulting bytes are stored. The column must therefore
                            ' accept a byte array.
                            Case FieldDataType.Image
                                Using ms As Object = New IO.MemoryStream

                                    cField.GetValue(Company).Save(ms, Imaging.ImageFormat.Bmp)
                                    cRow(TablePrefix & cField.ColumnName) = ms.ToArray
                                End Using
                            Case Else
                                ' Only this branch checks that the column exists. In the memo and
                                ' image branches a missing column raises an error, which the inner
                                ' catch logs.
                                If cRow.Table.Columns.Item(TablePrefix & cField.ColumnName) IsNot Nothing Then
                                    cRow(TablePrefix & cField.ColumnName) = cField.GetValue(Company)
                                End If
                        End Select
                    End If

                Catch ex As Exception
                    LogError.Write(ex, "PopulateCompanyDataRow:cField")
                Finally
                End Try

            Next

        Catch ex As Exception
            LogError.Write(ex, "PopulateCompanyDataRow")
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Shows a modal company picker preloaded with cCompanyList. It returns the chosen list on OK
    ''' and Nothing for any other result, so callers can tell a cancel from a real choice. The Using
    ''' block disposes the form after either return.
    ''' </summary>
    Public Shared Function GetCompaniesfromPicker(ByVal HostFramework As ActFramework, ByVal cCompanyList As CompanyList, ByVal sEntityType As String) As CompanyList

        Try
            Using cPickCompany As New frmSelectGroupCompany(HostFramework, sEntityType)

                cPickCompany.SelectedCompanies = cCompanyList
                cPickCompany.SelectedEntityType = frmSelectGroupCompany.EntityType.Company

                If cPickCompany.ShowDialog = DialogResult.OK Then
                    Return cPickCompany.SelectedCompanies
                Else
                    Return Nothing
                End If
            End Using

        Catch ex As Exception
            Throw ex
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Resolves a company field from loosely formed names. The order is: special labels, the
    ''' framework's Full name, alias, display name, column name, data member, and finally the part
    ''' after a dot. The first match wins. Nothing is returned when every step fails.
    ''' </summary>
    Public Overloads Shared Function GetCompanyFieldDescriptorByANY(ByVal sFieldName As String, ByVal HostFramework As ActFramework) As CompanyFieldDescriptor

        Try

            Dim cField As CompanyFieldDescriptor = Nothing

            ' clean up the input field name
            If sFieldName.ToUpper.StartsWith("COMPANY ") Then sFieldName = sFieldName.Substring(sFieldName.IndexOf(" ") + 1)
            ' The prefixes are stripped without regard to case. "Company Record Manager" becomes
            ' "Record Manager" (everything after the first space), and "tbl_company.CITY" becomes
            ' "CITY", because "TBL_COMPANY." is 12 characters.
            If sFieldName.ToUpper.StartsWith("TBL_COMPANY.") Then sFieldName = sFieldName.Substring(12)

            '++ TASK 1522 - headers on data filters
            Try
                ' Special cases
                Select Case sFieldName.ToUpper
                    ' These user-facing labels name system columns that are looked up by Name
                    ' rather than by Full name.
                    Case "Record Creator".ToUpper
                        cField = HostFramework.Companies.GetCompanyFieldDescriptor("TBL_COMPANY.CREATEUSERNAME", Act.Framework.MutableEntities.FieldNameType.Name)

                    Case "Last Edited By".ToUpper
                        cField = HostFramework.Companies.GetCompanyFieldDescriptor("TBL_COMPANY.EDITUSERNAME", Act.Framework.MutableEntities.FieldNameType.Name)

                    Case "Record Manager".ToUpper
                        cField = HostFramework.Companies.GetCompanyFieldDescriptor("TBL_COMPANY.MANAGERUSERNAME", Act.Framework.MutableEntities.FieldNameType.Name)

                    Case "Create Date".ToUpper
                        cField = HostFramework.Companies.GetCompanyFieldDescriptor("TBL_COMPANY.CREATEDATE", Act.Framework.MutableEntities.FieldNameType.Name)

                    Case "Edit Date".ToUpper
                        cField = HostFramework.Companies.GetCompanyFieldDescriptor("TBL_COMPANY.EDITDATE", Act.Framework.MutableEntities.FieldNameType.Name)

                    Case Else
                        ' Test if its ACT table.column name

                        cField = HostFramework.Companies.GetCompanyFieldDescriptor(sFieldName, Act.Framework.MutableEntities.FieldNameType.Full)


                End Select
                '-- TASK 1522
                If cField Is Nothing Then cField = HostFramework.Companies.GetCompanyFieldDescriptor(sFieldName, Act.Framework.MutableEntities.FieldNameType.Full)

                ' When a special label found nothing, the Full lookup above has already been
                ' retried with the label itself before this check.
                If cField IsNot Nothing Then Return cField

            Catch ex As Exception
                ' Errors from the framework lookups are swallowed so that the alias, display name,
                ' column and data member searches below still run.
                Dim sS = ""
            End Try

            ' Each finder below rereads all descriptors and compares in upper case. The order sets
            ' priority when one string could match several fields.
            cField = CType(GetCompanyFieldDescriptorByAlias(HostFramework, sFieldName), Act.Framework.Companies.CompanyFieldDescriptor)
            If cField IsNot Nothing Then Return cField

            cField = CType(GetCompanyFieldDescriptorByDisplayName(HostFramework, sFieldName), Act.Framework.Companies.CompanyFieldDescriptor)
            If cField IsNot Nothing Then Return cField

            cField = CType(GetCompanyFieldDescriptorByColumnName(HostFramework, sFieldName), Act.Framework.Companies.CompanyFieldDescriptor)
            If cField IsNot Nothing Then Return cField

            cField = CType(GetCompanyFieldDescriptorByDataMember(HostFramework, sFieldName), Act.Framework.Companies.CompanyFieldDescriptor)
            If cField IsNot Nothing Then Return cField


            ' didnt find it yet - try the raw field name as entered without COMPANY at the start
            Try
                ' Example: "TBL_ADDRESS.CITY" splits into table TBL_ADDRESS and column CITY. Only
                ' the column part is searched, so the table part is ignored.
                If sFieldName.IndexOf(".") <> -1 Then
                    Dim sTable As String = sFieldName.Substring(0, sFieldName.IndexOf("."))
                    Dim sColumn As String = sFieldName.Substring(sFieldName.IndexOf(".") + 1)

                    ' split it into table.column and try those raw values
                    If cField Is Nothing Then cField = GetCompanyFieldDescriptorByColumnName(HostFramework, sColumn)
                End If

                ' Unlike the stripping at the top, these StartsWith tests are case sensitive.
                ' Substring(8) drops the eight characters of "COMPANY ".
                If cField Is Nothing Then If sFieldName.StartsWith("COMPANY ") Then cField = GetCompanyFieldDescriptorByColumnName(HostFramework, sFieldName.Substring(8))
                If cField Is Nothing Then If sFieldName.StartsWith("COMPANY ") Then cField = GetCompanyFieldDescriptorByDataMember(HostFramework, sFieldName.Substring(8))
                If cField Is Nothing Then If sFieldName.StartsWith("COMPANY ") Then cField = GetCompanyFieldDescriptorByDisplayName(HostFramework, sFieldName.Substring(8))

            Catch ex As Exception
            End Try

            If cField Is Nothing Then Return Nothing
            Return cField

        Catch ex As Exception
            ' Throw with no argument keeps the original stack trace. A Nothing field name fails at
            ' the first ToUpper and surfaces here.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Compares case-insensitively against each descriptor's ColumnName and returns the first
    ''' match. A Nothing argument fails at ToUpper.
    ''' </summary>
    Public Shared Function GetCompanyFieldDescriptorByColumnName(ByVal HostFramework As ActFramework, ByVal sColumnName As String) As CompanyFieldDescriptor

        '   column name corresponds to fields in the SQL table (like COMPANY_NAME )
        Dim aFields As Object = HostFramework.Companies.GetFieldDescriptors

        For Each cField As CompanyFieldDescriptor In aFields
            If sColumnName.ToUpper = cField.ColumnName.ToUpper Then
                Return cField
            End If
        Next

        Return Nothing

    End Function

    ''' <summary>
    ''' Descriptors without an alias are skipped, and the first case-insensitive alias match is
    ''' returned.
    ''' </summary>
    Public Shared Function GetCompanyFieldDescriptorByAlias(ByVal HostFramework As ActFramework, ByVal sAlias As String) As CompanyFieldDescriptor

        Dim aFields As Object = HostFramework.Companies.GetFieldDescriptors

        For Each cField As CompanyFieldDescriptor In aFields
            If cField.Alias IsNot Nothing Then
                If sAlias.ToUpper = cField.Alias.ToUpper Then
                    Return cField
                End If
            End If
        Next

        Return Nothing

    End Function

    ''' <summary>
    ''' AndAlso skips descriptors with no display name before comparing. The first case-insensitive
    ''' match is returned.
    ''' </summary>
    Public Shared Function GetCompanyFieldDescriptorByDisplayName(ByVal HostFramework As ActFramework, ByVal sDisplayName As String) As CompanyFieldDescriptor

        Dim aFields As Object = HostFramework.Companies.GetFieldDescriptors

        For Each cField As CompanyFieldDescriptor In aFields
            If cField.DisplayName IsNot Nothing AndAlso sDisplayName.ToUpper = cField.DisplayName.ToUpper Then
                Return cField
            End If
        Next

        Return Nothing

    End Function

    ''' <summary>
    ''' Matches against the descriptor's Name property, without regard to case.
    ''' </summary>
    Public Shared Function GetCompanyFieldDescriptorByDataMember(ByVal HostFramework As ActFramework, ByVal sDatamember As String) As CompanyFieldDescriptor

        Dim aFields As Object = HostFramework.Companies.GetFieldDescriptors

        For Each cField As CompanyFieldDescriptor In aFields
            If sDatamember.ToUpper = cField.Name.ToUpper Then
                Return cField
            End If
        Next

        Return Nothing

    End Function

    ''' <summary>
    ''' Passes the keys and sort criteria straight to the framework; order and missing IDs are
    ''' handled there.
    ''' </summary>
    Public Shared Function GetCompanyListByIDs(ByVal HostFramework As ActFramework, ByVal SortCriteria() As SortCriteria, ByVal CompanyKeys() As Guid) As CompanyList
        Return HostFramework.Companies.GetCompaniesByID(SortCriteria, CompanyKeys)
    End Function

    ''' <summary>
    ''' Wraps the single Guid in a one-element array. Lookup errors are logged rather than thrown,
    ''' so Nothing means either not found or failed.
    ''' </summary>
    Public Shared Function GetCompanyByGuid(ByVal HostFramework As ActFramework, ByVal Guid As System.Guid) As Company

        Try
            Dim cList As CompanyList = HostFramework.Companies.GetCompaniesByID(Nothing, New Guid() {Guid})
            If cList.Count > 0 Then Return cList(0)
        Catch ex As Exception
            LogError.Write(ex, "GetCompanyByGuid")
        End Try

        Return Nothing
    End Function

    '   get a list of available company fields for merge purposes
    '   Array list of Document.ObjectMergeField
    Public Overloads Shared Function GetCompanyMergeFields(ByVal HostFramework As ActFramework, ByVal lShowColumnNames As Boolean) As ArrayList
        ' Only swaps the argument order to reach the overload below.
        Return GetCompanyMergeFields(lShowColumnNames, HostFramework)
    End Function

    '   get a list of available company fields for merge purposes
    '   Array list of Document.ObjectMergeField

    Public Overloads Shared Function GetCompanyMergeFields(ByVal lShowColumnNames As Boolean, ByVal ACTFM As ActFramework) As ArrayList

        ' Declared as Object, so Add is late bound. Descriptors without a DisplayName are left
        ' out. With lShowColumnNames, the label gains the table and column; for example, display
        ' "City", table TBL_COMPANY and column CITY give "City [TBL_COMPANY.CITY]".
        Dim aReturn As Object = New ArrayList


        '+++ Add COMPANY fields

        Dim aFields() As Act.Framework.ComponentModel.DBFieldDescriptor
        aFields = ACTFM.Companies.GetFieldDescriptors
        Dim cField As CompanyFieldDescriptor

        Dim iRecord As Integer
        For iRecord = 0 To aFields.Length - 1
            cField = aFields(iRecord)

            If cField.DisplayName IsNot Nothing Then
                If lShowColumnNames = True Then
                    aReturn.Add(New Objects.ObjectMergeField(cField.ColumnName, cField.DisplayName & " [" & cField.TableName & "." & cField.ColumnName & "]", cField.ColumnName, cField.DisplayName, cField.Alias, cField.TableName))
                Else
                    aReturn.Add(New Objects.ObjectMergeField(cField.ColumnName, cField.DisplayName, cField.ColumnName, cField.DisplayName, cField.Alias, cField.TableName))

                End If
            End If

        Next


        Return aReturn

    End Function

    ''' <summary>
    ''' Formats one company field as text according to its framework type. Empty results are
    ''' replaced with sEmptyReturnStringValue, and a result that starts with "{\rtf" is reduced to
    ''' plain text. Any failure, including an unknown field, is reported as ACTFieldNotFound for
    ''' TBL_COMPANY.
    ''' </summary>
    Public Shared Function GetTableValue(ByVal HostFramework As ActFramework, ByVal FieldName As String, ByVal CurrentCompany As Company, ByVal sEmptyReturnStringValue As String) As String

        Try

            Dim sReturnValue As String = String.Empty

            '   get a company field descriptor
            Dim cField As CompanyFieldDescriptor

            Try
                cField = GetCompanyFieldDescriptorByANY(FieldName, HostFramework)
            Catch ex As Exception
                ' Both a thrown lookup error and a Nothing result end as the same not-found
                ' exception.
                Throw New ACTFieldNotFound("ACT field was not found: ", FieldName, ACTData.ACTTableName.TBL_COMPANY.ToString)
            End Try

            If cField Is Nothing Then
                Throw New ACTFieldNotFound("ACT field was not found: ", FieldName, ACTData.ACTTableName.TBL_COMPANY.ToString)
            End If

            Dim sCurrentChar As String = Nothing
            Dim dtParse As DateTime = Nothing
            Dim iCurrentNum As Integer = Nothing
            Dim lCurrentBool As Boolean = False

            '   fields in the company table ( tbl_company ) are physically located in the tbl_company, tbl_address or tbl_phone tables
            '   The Act.Framework API relieves the program on having to enow which table the values
            '   are in to query properly.


            Select Case cField.ACTFieldType
                ' Comparing a DateTime with Nothing tests for the type's default value, which is
                ' treated as empty. Here the value is read before the inner Try, so a failed
                ' conversion reaches the outer catch and becomes not-found. The other branches
                ' read inside their Try and stay empty instead.
                Case FieldDataType.Date
                    dtParse = cField.GetValue(CurrentCompany)
                    Try

                        If dtParse = Nothing Then
                            sReturnValue = ""
                        Else
                            sReturnValue = dtParse.ToLongDateString
                        End If
                    Catch ex As Exception
                    End Try

                ' DateTime values keep only the long date; the time of day is dropped.
                Case FieldDataType.DateTime
                    Try

                        dtParse = cField.GetValue(CurrentCompany)
                        If dtParse = Nothing Then
                            sReturnValue = ""
                        Else
                            sReturnValue = dtParse.ToLongDateString()
                        End If
                    Catch ex As Exception
                    End Try

                ' The universal time is converted to a string implicitly, using the current
                ' culture's default date and time format.
                Case FieldDataType.DateTimeUTC
                    Try

                        dtParse = cField.GetValue(CurrentCompany)

                        If dtParse = Nothing Then
                            sReturnValue = ""
                        Else
                            sReturnValue = dtParse.ToUniversalTime
                        End If
                    Catch ex As Exception
                    End Try

                Case FieldDataType.Time
                    Try

                        dtParse = cField.GetValue(CurrentCompany)

                        If dtParse = Nothing Then
                            sReturnValue = ""
                        Else
                            sReturnValue = dtParse.ToLongTimeString
                        End If
                    Catch ex As Exception
                    End Try

                ' In Visual Basic an empty string equals Nothing, so empty text falls through to
                ' sEmptyReturnStringValue.
                Case FieldDataType.[String], FieldDataType.StringHyperlinkEmail, FieldDataType.StringHyperlinkWeb, FieldDataType.StringLookupDynamicList
                    Try

                        sCurrentChar = cField.GetValue(CurrentCompany)

                        If sCurrentChar = Nothing Then
                            sCurrentChar = ""
                        Else
                            sReturnValue = sCurrentChar
                        End If
                    Catch ex As Exception
                    End Try

                Case FieldDataType.StringCommaList
                    Try
                        sCurrentChar = cField.GetValue(CurrentCompany)

                        If sCurrentChar = Nothing Then
                            sReturnValue = ""
                        Else
                            sReturnValue = sCurrentChar
                        End If

                    Catch ex As Exception
                    End Try

                Case FieldDataType.Memo
                    Try
                        sCurrentChar = cField.GetValue(CurrentCompany)

                        If sCurrentChar = Nothing Then
                            sReturnValue = ""
                        Else
                            sReturnValue = sCurrentChar
                        End If


                    Catch ex As Exception
                    End Try

                ' CInt rounds first, and zero equals Nothing for Integer, so a stored 0 is
                ' returned as sEmptyReturnStringValue.
                Case FieldDataType.Integer
                    Try
                        iCurrentNum = CInt(cField.GetValue(CurrentCompany))

                        If iCurrentNum = Nothing Then
                            sReturnValue = ""
                        Else
                            sReturnValue = iCurrentNum.ToString()
                        End If


                    Catch ex As Exception
                    End Try

                ' As with integers, a zero amount counts as empty. For example, 12.5 under an
                ' en-US culture formats as "$12.50".
                Case FieldDataType.Money
                    Try
                        ' The amount keeps its cents; the "c" format applies the current culture's
                        ' currency.
                        Dim cMoney As Decimal = CDec(cField.GetValue(CurrentCompany))

                        If cMoney = Nothing Then
                            sReturnValue = ""
                        Else
                            sReturnValue = cMoney.ToString("c")
                        End If


                    Catch ex As Exception
                    End Try

                ' A zero Decimal is likewise treated as empty.
                Case FieldDataType.Number
                    Try
                        Dim nCurrentNum As Decimal = CDec(cField.GetValue(CurrentCompany))

                        If nCurrentNum = Nothing Then
                            sReturnValue = ""
                        Else
                            sReturnValue = nCurrentNum.ToString()
                        End If


                    Catch ex As Exception
                    End Try

                ' CInt uses banker's rounding: 12.6 gives "13", 12.5 gives "12", and 0 gives the
                ' empty value.
                Case FieldDataType.Percent
                    Try
                        iCurrentNum = CInt(cField.GetValue(CurrentCompany))

                        If iCurrentNum = Nothing Then
                            sReturnValue = ""
                        Else
                            sReturnValue = iCurrentNum.ToString("d")
                        End If

                    Catch ex As Exception
                    End Try

                ' Images produce no text, so the empty value is returned.
                Case FieldDataType.Image

                Case FieldDataType.SingleChoiceToggle
                    Try
                        sCurrentChar = cField.GetValue(CurrentCompany)

                        If sCurrentChar = Nothing Then
                            sReturnValue = ""
                        Else
                            sReturnValue = sCurrentChar
                        End If


                    Catch ex As Exception
                    End Try

                ' Type code 16 is read and returned as plain text, like the string types.
                Case CType(16, FieldDataType)
                    Try
                        sCurrentChar = cField.GetValue(CurrentCompany)

                        If sCurrentChar = Nothing Then
                            sReturnValue = ""
                        Else
                            sReturnValue = sCurrentChar
                        End If


                    Catch ex As Exception
                    End Try

                ' Boolean values become "True" or "False"; False is never treated as empty.
                Case FieldDataType.[Boolean]
                    Try
                        lCurrentBool = CType(cField.GetValue(CurrentCompany), Boolean)

                        If lCurrentBool = False Then
                            sReturnValue = "False"
                        Else
                            sReturnValue = lCurrentBool.ToString
                        End If

                    Catch ex As Exception
                    End Try
                ' Any other type yields the empty value.
                Case Else
                    Try
                    Catch ex As Exception
                    End Try
            End Select


            ' The empty value is substituted before the RTF test, so a replacement value that is
            ' itself RTF is also converted.
            If sReturnValue = String.Empty Then sReturnValue = sEmptyReturnStringValue

            ' Text of at least five characters that starts with "{\rtf" is loaded into a temporary
            ' RichTextBox, and only its plain text is kept.
            If sReturnValue.Length >= 5 Then
                If sReturnValue.StartsWith("{\rtf") Then
                    Using rtfFix As New RichTextBox
                        rtfFix.Rtf = sReturnValue
                        sReturnValue = rtfFix.Text
                    End Using

                Else
                    sReturnValue = sReturnValue
                End If
            End If

            ' Repeated because RTF content can convert to an empty string.
            If sReturnValue = String.Empty Then sReturnValue = sEmptyReturnStringValue

            Return sReturnValue


        Catch ex As Exception
            ' Every error, including the not-found exceptions thrown above, is replaced here with
            ' a new not-found exception.
            Throw New ACTFieldNotFound("ACT field was not found: ", FieldName, "TBL_COMPANY")
        End Try
    End Function

    ''' <summary>
    ''' Adds the fixed default set of string columns, all with the same visibility. Each call passes
    ''' the column key twice and then a caption; for example, ZIP_CODE is captioned "Postal Code".
    ''' </summary>
    Public Shared Sub AddColumnsForDefaultLayout(ByVal HostFramework As ActFramework, ByVal GridEx As Janus.Windows.GridEX.GridEX, ByVal lVisible As Boolean)

        Try
            GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.String, "COMPANY", _
                                               "COMPANY", "COMPANY", "Company", _
                                               lVisible)

            GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.String, "COMPANY", _
                                               "Phone", "Phone", "Phone", _
                                               lVisible)

            GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.String, "COMPANY", _
                                               "ADDRESS_1", "ADDRESS_1", "Address 1", _
                                               lVisible)

            GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.String, "COMPANY", _
                                               "ADDRESS_2", "ADDRESS_2", "Address 2", _
                                               lVisible)

            GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.String, "COMPANY", _
                                               "CITY", "CITY", "City", _
                                               lVisible)

            GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.String, "COMPANY", _
                                               "STATE", "STATE", "State", _
                                               lVisible)

            GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.String, "COMPANY", _
                                               "ZIP_CODE", "ZIP_CODE", "Postal Code", _
                                               lVisible)

            GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.String, "COMPANY", _
                                               "WEB_SITE", "WEB_SITE", "Web", _
                                               lVisible)

            GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.String, "COMPANY", _
                                               "INDUSTRY", "INDUSTRY", "Industry", _
                                               lVisible)

            GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.String, "COMPANY", _
                                               "ID/STATUS", "ID/STATUS", "ID/Status", _
                                               lVisible)

            GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.String, "COMPANY", _
                                                "Record Manager", "Record Manager", "Record Manager", _
                                                lVisible)

        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Calls the full overload with lUpdateCaption set to False.
    ''' </summary>
    Public Shared Sub AddColumnsFromFieldDescriptors(ByVal HostFramework As ActFramework, ByVal GridEx As Janus.Windows.GridEX.GridEX, ByVal lVisible As Boolean)
        AddColumnsFromFieldDescriptors(HostFramework, GridEx, lVisible, False)
    End Sub

    ''' <summary>
    ''' Adds a hidden COMPANYID column first, regardless of lVisible. It then adds one column for
    ''' each company field descriptor, typed by the field's framework data type.
    ''' </summary>
    Public Shared Sub AddColumnsFromFieldDescriptors(ByVal HostFramework As ActFramework, ByVal GridEx As Janus.Windows.GridEX.GridEX, ByVal lVisible As Boolean, ByVal lUpdateCaption As Boolean)

        Try
            '   method to format grid options from a specified list
            '   the list is normalized for grouping calculations
            GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.String, "COMPANY", _
                       "COMPANYID", "COMPANYID", "COMPANYID", False)

            '   get a list of active company fields
            Dim aFields() As CompanyFieldDescriptor = HostFramework.Companies.GetCompanyFieldDescriptors
            Dim cField As CompanyFieldDescriptor

            ' Each column uses the DisplayName as key and caption and carries the Alias. lVisible
            ' and lUpdateCaption are passed through unchanged.
            For iRecord As Integer = 0 To aFields.Length - 1
                cField = aFields(iRecord)

                '   create a column based on this field
                GridExFunctions.GridExColumnCreate(GridEx, cField.ACTFieldType, "COMPANY", _
                                                   cField.DisplayName, cField.Alias, cField.DisplayName, lVisible, lUpdateCaption)
            Next
            '   added alias because the BO interface has an alias concept (field as displayed in the Label) 
            '   and because we are checking for aliases when assigning ACT data to fields in the NewGenESS Interface

        Catch ex As Exception
            Throw
        End Try

    End Sub


#End Region

End Class
