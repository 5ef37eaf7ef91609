' Builds pieces of SQL text for the ACT database: table, view and key-column names for the
' contact, company, group and opportunity entities and for custom sub-entity tables, SELECT column
' lists with aliases, and a join filter. It also runs a text query over a newly opened
' SqlConnection. The field-list builders call GetViewNameCustomTable for the column prefix and
' GetKeyTableNameCustomTable for the key stem, so both depend on the same space-to-underscore
' rule. Most helpers catch any exception, log it through LogError.Write and return an empty
' string, so callers should check for "" before building SQL. In most helpers only the ACTOLEDB2
' data mode produces real output.
Imports System.Data.SqlClient
Imports Act.Framework
Imports Act.Framework.ComponentModel
Imports Act.Framework.Contacts
Imports Act.Framework.CustomEntities
Imports Act.Framework.Database
Imports Act.Framework.MutableEntities

Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.ACTData

Partial Public Class [SQL]

#Region "Database SQL - Support Methods - ACT SQL TABLES VIEWS FIELDS EMULATION METHODS"

    ''' <summary>
    ''' Runs commandText against the database named by HostFramework.CurrentACTOLEDB and joins the
    ''' second column (index 1) of every row, each followed by a newline. For example, rows (1, "A")
    ''' and (2, "B") give "A", newline, "B", newline. A query with no rows returns "". A query with
    ''' only one column makes GetValue(1) throw, and that error surfaces through the outer Catch.
    ''' </summary>
    Public Shared Function GetHighestValueSQL(ByVal HostFramework As ActFramework, ByVal commandText As String) As String

        Dim resultstring As String = String.Empty

        Dim dr As SqlDataReader = Nothing
        Dim con As SqlClient.SqlConnection = Nothing

        Try

            ' Create a connection to ACT SQL Database
            Try
                ' The connection string doubles as the error text here. This exception is itself
                ' caught by the outer Catch below and wrapped again.
                con = GetConnection(HostFramework.CurrentACTOLEDB.ToString)
            Catch ex As Exception
                Throw New Exception("GetHighestValueSQL: The connection with the database can´t be established: " & HostFramework.CurrentACTOLEDB.ToString)

            End Try

            ' The reader keeps con open, so neither can be disposed until the loop is done. The
            ' Finally block handles both on success and on failure.
            dr = SQLACTHelper.ExecuteReader(con, CommandType.Text, commandText)

            While dr.Read
                resultstring = resultstring & dr.GetValue(1) & Environment.NewLine
            End While

        Catch ex As Exception

            ' Walks the whole InnerException chain and puts a blank line between messages. A
            ' connection failure therefore reports both the wrapper text from above and the
            ' underlying cause.
            Dim errorMessages As String = ""
            Dim iex As Exception = ex
            Do While iex IsNot Nothing
                errorMessages += iex.Message & Environment.NewLine & Environment.NewLine
                iex = iex.InnerException
            Loop

            Dim messageText As String = String.Format(
                "There are some problems while trying to use the Data Access Application block, please check the " & _
                "following error messages: {0}" & Environment.NewLine &
                "This test requires some modifications to the Northwind database. " & _
                "Please make sure the database has been initialized using the SetUpDataBase.bat database script, " & _
                "or from the  Install Quickstart option on the Start menu.", errorMessages)

            ' Callers get a plain Exception whose message carries the collected texts. The caught
            ' exception is not attached as InnerException.
            Throw New Exception(messageText)

        Finally

            '' Close both the data reader and the connection
            If dr IsNot Nothing Then dr.Dispose()
            If con IsNot Nothing Then con.Dispose()

        End Try

        Return resultstring

    End Function

    ''' <summary>
    ''' Opens the connection at once and hands it to the caller, who owns it and must dispose it.
    ''' Errors from the constructor or from Open reach the caller directly, and GetHighestValueSQL
    ''' depends on that to report connection failures.
    ''' </summary>
    Public Shared Function GetConnection(ByVal connectionString As String) As SqlConnection
        Dim conn As New SqlConnection(connectionString)

        conn.Open()
        Return conn
    End Function

    ''' <summary>
    ''' Maps the parent entity mode to its key column name. Any mode not listed keeps the CONTACTID
    ''' default, so the result is never empty unless an exception was logged.
    ''' </summary>
    Public Shared Function GetKeyFieldNameACTEntity(ByVal ACTParentEntityMode As GallanexEnumorators.ACTParentEntityMode) As String
        Try

            Dim keyfieldname As String = "CONTACTID"

            Select Case ACTParentEntityMode

                Case GallanexEnumorators.ACTParentEntityMode.Contact
                    keyfieldname = "CONTACTID"
                Case GallanexEnumorators.ACTParentEntityMode.Company
                    keyfieldname = "COMPANYID"
                Case GallanexEnumorators.ACTParentEntityMode.Group
                    keyfieldname = "GROUPID"
                Case GallanexEnumorators.ACTParentEntityMode.Opportunity
                    keyfieldname = "OPPORTUNITYID"

            End Select

            Return keyfieldname

        Catch ex As Exception

            LogError.Write(ex, "GetTableNameACTEntity")

        End Try

        ' Reached only after an exception has been logged.
        Return String.Empty
    End Function

    Public Shared Function GetKeyFieldNameCustomTable(ByVal cEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)) As String
        Try

            ' The key column is the entity name with spaces turned into underscores, plus "ID".
            ' For example, "Service Call" gives "Service_CallID". A missing ManagedEntity throws,
            ' is logged, and yields "".
            Dim keyfieldname As String = cEntityManager.ManagedEntity.Name.Replace(" ", "_") & "ID"


            Return keyfieldname

        Catch ex As Exception

            LogError.Write(ex, "GetFieldNameCustomTable")

        End Try

        Return String.Empty
    End Function

    ''' <summary>
    ''' Maps the parent entity mode to its table name. Unlisted modes fall back to CONTACT.
    ''' </summary>
    Public Shared Function GetTableNameACTEntity(ByVal ACTParentEntityMode As GallanexEnumorators.ACTParentEntityMode) As String

        Try

            Dim tablename As String = "CONTACT"

            Select Case ACTParentEntityMode

                Case GallanexEnumorators.ACTParentEntityMode.Contact
                    tablename = "CONTACT"
                Case GallanexEnumorators.ACTParentEntityMode.Company
                    tablename = "COMPANY"
                Case GallanexEnumorators.ACTParentEntityMode.Group
                    tablename = "GROUP"
                Case GallanexEnumorators.ACTParentEntityMode.Opportunity
                    tablename = "OPPORTUNITY"

            End Select

            Return tablename

        Catch ex As Exception

            LogError.Write(ex, "GetTableNameACTEntity")

        End Try

        Return String.Empty

    End Function

    Public Shared Function GetKeyTableNameCustomTable(ByVal cEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)) As String


        Try

            ' Uses the same transformation as GetKeyFieldNameCustomTable but without the "ID"
            ' suffix. The key column is therefore always this value followed by "ID", which the
            ' field-list builders below rely on.
            Dim tablename As String = cEntityManager.ManagedEntity.Name.Replace(" ", "_")

            Return tablename

        Catch ex As Exception

            LogError.Write(ex, "GetTableNameCustomTable")

        End Try

        Return String.Empty

    End Function

    ''' <summary>
    ''' Only ACTOLEDB2 yields an entity table name. The other listed modes throw inside the Try, so
    ''' they are logged and the caller gets "". A mode value matching none of the cases keeps the
    ''' VRP_CONTACT default.
    ''' </summary>
    Public Shared Function GetViewNameACTEntity(ByVal ACTParentEntityMode As GallanexEnumorators.ACTParentEntityMode, ByVal EntityDataMode As GallanexEnumorators.EntityDataMode) As String

        Try

            ''' We need first to check the type of ACTParent mode.
            ''' Get the table name based en the parent entity used (contact, company, opportunity, group.

            Dim viewname As String = "VRP_CONTACT"

            ''' After getting the table name from the parent ( based on the entity used.
            '''     We need to check if we are using SQL, or ACTSDK to get the information.

            Select Case EntityDataMode

                Case GallanexEnumorators.EntityDataMode.ACTOLEDB1
                    Throw New Exception("GetViewNameACTEntity: ACTOLEDB1 -Not supported at this time.")

                Case GallanexEnumorators.EntityDataMode.ACTOLEDB2

                    Select Case ACTParentEntityMode

                        Case GallanexEnumorators.ACTParentEntityMode.Contact

                            viewname = "CONTACT"

                        Case GallanexEnumorators.ACTParentEntityMode.Company

                            viewname = "COMPANY"

                        Case GallanexEnumorators.ACTParentEntityMode.Group

                            viewname = "GROUP"

                        Case GallanexEnumorators.ACTParentEntityMode.Opportunity

                            viewname = "OPPORTUNITY"

                    End Select

                Case GallanexEnumorators.EntityDataMode.ACTSDK
                    Throw New Exception("getSQLDataSet: ACTSDK -Not supported at this time.")

                Case GallanexEnumorators.EntityDataMode.SQLDatabase
                    Throw New Exception("getSQLDataSet: SQLDataBase - Not supported at this time.")

                Case GallanexEnumorators.EntityDataMode.WebService
                    Throw New Exception("getSQLDataSet: WebService - Not supported at this time.")

            End Select

            viewname = viewname.Replace(" ", "_").ToUpper() '' We need to replace the spaces in the name with underscore ( because "[]" is not working in all part of the SQL Statement.

            Return viewname

        Catch ex As Exception

            LogError.Write(ex, "GetViewNameACTEntity")

        End Try

        Return String.Empty
    End Function

    ''' <summary>
    ''' cEntityManager is typed Object, so ManagedEntity.Name is resolved by late binding at run
    ''' time. ACTParentEntityMode is not read. ACTOLEDB1 throws and is logged. Every mode other than
    ''' ACTOLEDB2 ends up returning "".
    ''' </summary>
    Public Shared Function GetViewNameCustomTable(ByVal cEntityManager As Object, ByVal ACTParentEntityMode As GallanexEnumorators.ACTParentEntityMode, ByVal EntityDataMode As GallanexEnumorators.EntityDataMode) As String
        Try
            Dim viewname As String = String.Empty
            ''' After getting the table name from the parent ( based on the entity used.
            '''     We need to check if we are using SQL, or ACTSDK to get the information.

            Select Case EntityDataMode

                Case GallanexEnumorators.EntityDataMode.ACTOLEDB1
                    Throw New Exception("GetViewNameCustomTable: ACTOLEDB1 -Not supported at this time.")

                Case GallanexEnumorators.EntityDataMode.ACTOLEDB2
                    ' Same space-to-underscore rule as GetKeyTableNameCustomTable, so for
                    ' ACTOLEDB2 the view name and the key stem are identical strings.
                    viewname = cEntityManager.ManagedEntity.Name.Replace(" ", "_")

            End Select

            Return viewname

        Catch ex As Exception

            LogError.Write(ex, "GetViewNameCustomTable")

        End Try

        Return String.Empty

    End Function

    ''' <summary>
    ''' Builds a column list whose aliases are bare display names, with the key column first. For
    ''' example, entity "Service Call" with fields Status and Customer (a Contact field) gives:
    ''' Service_Call.[Service_CallID] AS [Service_CallID], Service_Call.[Status] AS [Status],
    ''' Service_Call.[ChildEntityName] AS [Customer].
    ''' </summary>
    Public Shared Function GetFieldsASfromCustomTableForDistinct(ByVal cEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal ACTParentEntityMode As GallanexEnumorators.ACTParentEntityMode, ByVal EntityDataMode As GallanexEnumorators.EntityDataMode) As String


        Try

            Dim TableAlias As String = GetViewNameCustomTable(cEntityManager, ACTParentEntityMode, EntityDataMode)
            Dim KeyTable As String = GetKeyTableNameCustomTable(cEntityManager)

            Dim fields As String = String.Empty


            fields = " " & TableAlias & ".[" & KeyTable & "ID] AS " & "[" & KeyTable & "ID]"

            Dim columnsInSchema = cEntityManager.GetFieldDescriptors()

            For Each columndescriptor In columnsInSchema
                ' Contact and EntityLookup fields have no column of their own and are all read
                ' from ChildEntityName. Two such fields therefore return the same value under
                ' different aliases.
                If (columndescriptor.ACTFieldType = FieldDataType.Contact) Or (columndescriptor.ACTFieldType = FieldDataType.EntityLookup) Then
                    fields += ", " & TableAlias & ".[ChildEntityName] AS " & "[" & columndescriptor.DisplayName & "]"

                Else
                    fields += ", " & TableAlias & ".[" & columndescriptor.DisplayName & "] AS " & "[" & columndescriptor.DisplayName & "]"

                End If
            Next

            Return fields

        Catch ex As Exception

            LogError.Write(ex, "GetTableNameACTEntity")

        End Try

        Return String.Empty


    End Function
    ''' <summary>
    ''' Like the Distinct variant, but every alias is prefixed with the key stem and a space so the
    ''' columns stay unique when joined with other tables. For "Service Call" the key appears as
    ''' [Service_Call Service_CallID] and Status as [Service_Call Status].
    ''' </summary>
    Public Shared Function GetFieldsASfromCustomTable(ByVal cEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal ACTParentEntityMode As GallanexEnumorators.ACTParentEntityMode, ByVal EntityDataMode As GallanexEnumorators.EntityDataMode) As String
        Try

            Dim TableAlias As String = GetViewNameCustomTable(cEntityManager, ACTParentEntityMode, EntityDataMode)
            Dim KeyTable As String = GetKeyTableNameCustomTable(cEntityManager)

            Dim fields As String = String.Empty


            fields = " " & TableAlias & ".[" & KeyTable & "ID] AS " & "[" & KeyTable & " " & KeyTable & "ID" & "]"
            Dim columnsInSchema = cEntityManager.GetFieldDescriptors()

            For Each columndescriptor In columnsInSchema
                If (columndescriptor.ACTFieldType = FieldDataType.Contact) Or (columndescriptor.ACTFieldType = FieldDataType.EntityLookup) Then
                    fields += ", " & TableAlias & ".[ChildEntityName] AS " & "[" & KeyTable & " " & columndescriptor.DisplayName & "]"
                Else
                    ' For ordinary fields the data mode decides the source column. ACTSDK,
                    ' SQLDatabase and WebService add nothing, so in those modes the list holds
                    ' only the key and the lookup columns.
                    Select Case EntityDataMode

                        Case GallanexEnumorators.EntityDataMode.ACTOLEDB1
                            fields += ", " & TableAlias & ".[" & columndescriptor.DisplayName & "] AS " & "[" & KeyTable & " " & columndescriptor.DisplayName & "]"

                        Case GallanexEnumorators.EntityDataMode.ACTOLEDB2

                            ' In ACTOLEDB2 the system audit fields are stored under differently
                            ' spelled columns (CREATE_DATE, EDIT_DATE, RECORD_CREATOR,
                            ' LAST_EDITED_BY, RECORD_MANAGER). The descriptor's ColumnName is
                            ' mapped to those, while the alias still uses the display name.
                            Select Case columndescriptor.ColumnName

                                Case "CREATEDATE"
                                    fields += ", " & TableAlias & ".CREATE_DATE " & "AS " & "[" & KeyTable & " " & columndescriptor.DisplayName & "]"

                                Case "EDITDATE"
                                    fields += ", " & TableAlias & ".EDIT_DATE AS " & "[" & KeyTable & " " & columndescriptor.DisplayName & "]"

                                Case "CREATEUSERNAME"
                                    fields += ", " & TableAlias & ".RECORD_CREATOR AS " & "[" & KeyTable & " " & columndescriptor.DisplayName & "]"

                                Case "EDITUSERNAME"
                                    fields += ", " & TableAlias & ".LAST_EDITED_BY AS " & "[" & KeyTable & " " & columndescriptor.DisplayName & "]"

                                Case "MANAGERUSERNAME"
                                    fields += ", " & TableAlias & ".RECORD_MANAGER AS " & "[" & KeyTable & " " & columndescriptor.DisplayName & "]"

                                Case Else
                                    fields += ", " & TableAlias & ".[" & columndescriptor.DisplayName & "] AS " & "[" & KeyTable & " " & columndescriptor.DisplayName & "]"

                            End Select
                        Case GallanexEnumorators.EntityDataMode.ACTSDK
                        Case GallanexEnumorators.EntityDataMode.SQLDatabase
                        Case GallanexEnumorators.EntityDataMode.WebService

                    End Select
                End If
            Next

            Return fields

        Catch ex As Exception

            LogError.Write(ex, "GetTableNameACTEntity")

        End Try

        Return String.Empty


    End Function


    ''' <summary>
    ''' Builds the contact column list for the ACT tables. Every alias is prefixed with "CONTACT "
    ''' and the key column comes first. Leads and Opportunities add nothing and return "". Any
    ''' exception, including an unsupported data mode, is logged and yields "".
    ''' </summary>
    Public Shared Function GetFieldsASfromACTTable(ByVal HostFramework As ActFramework, ByVal ACTDatabasesTypes As ACTTableName, ByVal EntityDataMode As GallanexEnumorators.EntityDataMode) As String

        Try

            Dim fields As String = String.Empty

            Select Case ACTDatabasesTypes
                Case ACTTableName.Contacts

                    ''' For now we are going to add the prefix for the fields of the Companies : COMPANY to the Contacts : CONTACT table.

                    Dim keyCompanyAliastext As String = "Company"

                    ' Takes the alias of the first aliased contact field whose ACTFieldType equals
                    ' enum value 1, stopping at the first match. If there is none, "Company" is
                    ' kept.
                    For Each curFieldDescriptor As ContactFieldDescriptor In HostFramework.Contacts.GetFieldDescriptors
                        If Not curFieldDescriptor.Alias Is Nothing Then
                            If (curFieldDescriptor.ACTFieldType = CType(1, FieldDataType)) Then
                                keyCompanyAliastext = curFieldDescriptor.Alias

                                Exit For
                            End If
                        End If

                    Next

                    ' Only ACTOLEDB1 (the VRP_CONTACT view with "CONTACT "-prefixed source
                    ' columns) and ACTOLEDB2 (the CONTACT table with plain columns) are handled.
                    ' Any other mode throws inside the Try.
                    Select Case EntityDataMode
                        Case GallanexEnumorators.EntityDataMode.ACTOLEDB1

                            ''''' We need to set this field as the primary key.
                            fields = " VRP_CONTACT.[CONTACT CONTACTID] AS [CONTACT CONTACTID]"

                            For Each fielddescriptor As ContactFieldDescriptor In HostFramework.Contacts.GetFieldDescriptors
                                Select Case fielddescriptor.TableName
                                    ' Fields from VWT_SECONDARY_CONTACT, VWT_CONTACTACCESS or any
                                    ' table other than TBL_CONTACT are skipped, so only columns of
                                    ' the main contact table are selected.
                                    Case "VWT_SECONDARY_CONTACT", "VWT_CONTACTACCESS"
                                    Case "TBL_CONTACT"

                                        ' Every Contact or EntityLookup field reads the single
                                        ' column named by keyCompanyAliastext. For example, a
                                        ' lookup field "Referred" becomes VRP_CONTACT.[CONTACT
                                        ' Company] AS [CONTACT Referred].
                                        If (fielddescriptor.ACTFieldType = FieldDataType.Contact) Or (fielddescriptor.ACTFieldType = FieldDataType.EntityLookup) Then
                                            fields += ", VRP_CONTACT.[CONTACT " & keyCompanyAliastext & "] AS [CONTACT " & fielddescriptor.DisplayName & "]"
                                        Else
                                            ' The display names "Private" and "P_CLP70_ReferredBy"
                                            ' are excluded from the list. Every other field maps
                                            ' to its "CONTACT "-prefixed view column.
                                            Select Case fielddescriptor.DisplayName
                                                Case "Private"
                                                Case "P_CLP70_ReferredBy"
                                                Case Else
                                                    fields += ", VRP_CONTACT.[CONTACT " & fielddescriptor.DisplayName & "] AS [CONTACT " & fielddescriptor.DisplayName & "]"
                                            End Select
                                        End If
                                    Case Else
                                End Select
                            Next

                        Case GallanexEnumorators.EntityDataMode.ACTOLEDB2

                            ''''' We need to set this field as the primary key.
                            fields = " CONTACT.[CONTACTID] AS [CONTACT CONTACTID]"

                            For Each fielddescriptor As ContactFieldDescriptor In HostFramework.Contacts.GetFieldDescriptors
                                Select Case fielddescriptor.TableName

                                    Case "VWT_SECONDARY_CONTACT", "VWT_CONTACTACCESS"
                                    Case "TBL_CONTACT"

                                        ' As in ACTOLEDB1, lookup-type fields all read the column
                                        ' named by keyCompanyAliastext. Here the table column has
                                        ' no prefix.
                                        If (fielddescriptor.ACTFieldType = FieldDataType.Contact) Or (fielddescriptor.ACTFieldType = FieldDataType.EntityLookup) Then
                                            fields += ", CONTACT.[" & keyCompanyAliastext & "] AS [CONTACT " & fielddescriptor.DisplayName & "]"
                                        Else
                                            Select Case fielddescriptor.DisplayName
                                                Case "Private"
                                                Case "P_CLP70_ReferredBy"
                                                Case Else
                                                    ' The audit fields are renamed to the table's
                                                    ' underscored column names, the same mapping
                                                    ' GetFieldsASfromCustomTable uses.
                                                    Select Case fielddescriptor.ColumnName
                                                        Case "CREATEDATE"
                                                            fields += ", " & "CONTACT.CREATE_DATE " & "AS " & "[CONTACT " & fielddescriptor.DisplayName & "]"

                                                        Case "EDITDATE"
                                                            fields += ", " & "CONTACT.EDIT_DATE AS " & "[CONTACT " & fielddescriptor.DisplayName & "]"

                                                        Case "CREATEUSERNAME"
                                                            fields += ", " & "CONTACT.RECORD_CREATOR AS " & "[CONTACT " & fielddescriptor.DisplayName & "]"

                                                        Case "EDITUSERNAME"
                                                            fields += ", " & "CONTACT.LAST_EDITED_BY AS " & "[CONTACT " & fielddescriptor.DisplayName & "]"

                                                        Case "MANAGERUSERNAME"
                                                            fields += ", " & "CONTACT.RECORD_MANAGER AS " & "[CONTACT " & fielddescriptor.DisplayName & "]"

                                                        Case Else
                                                            ' In VB, comparing a String to Nothing with <>
                                                            ' treats Nothing as "". An empty alias therefore
                                                            ' also falls back to the display name.
                                                            If fielddescriptor.Alias <> Nothing Then

                                                                fields += ", CONTACT.[" & fielddescriptor.Alias & "] AS [CONTACT " & fielddescriptor.DisplayName & "]"
                                                            Else

                                                                fields += ", CONTACT.[" & fielddescriptor.DisplayName & "] AS [CONTACT " & fielddescriptor.DisplayName & "]"
                                                            End If
                                                    End Select
                                            End Select
                                        End If
                                    Case Else
                                End Select
                            Next

                        Case Else
                            Throw New Exception("GetFieldsASfromACTTable: EntityDataMode not supported")
                    End Select

                Case ACTTableName.Leads
                Case ACTTableName.Opportunities

            End Select

            Return fields

        Catch ex As Exception

            LogError.Write(ex, "GetTableNameACTEntity")

        End Try

        Return String.Empty


    End Function
    ''' <summary>
    ''' Builds a WHERE condition that joins the entity table to its parent through a link table
    ''' named parent_entity. For example, with PrimaryTableName CONTACT and EntityName "Orders" it
    ''' gives (Orders.OrdersID = CONTACT_Orders.OrdersID) AND (CONTACT_Orders.CONTACTID =
    ''' CONTACT.CONTACTID). EntityName is used verbatim, so it must already use underscores in place
    ''' of spaces. No return type is declared, so the String comes back as Object.
    ''' </summary>
    Public Shared Function GetWhereStringforParent(ByVal EntityName As String, ByVal EntityDataMode As GallanexEnumorators.EntityDataMode)
        Dim filterfields As String = String.Empty

        Try

            Select Case EntityDataMode

                Case GallanexEnumorators.EntityDataMode.ACTOLEDB1
                    Throw New Exception("GetWhereStringforParent: ACTOLEDB1 -Not supported at this time.")

                Case GallanexEnumorators.EntityDataMode.ACTOLEDB2

                    Dim PrimaryTableName As String = "CONTACT"

                    Select Case EntityDataMode

                        Case GallanexEnumorators.ACTParentEntityMode.Company
                            PrimaryTableName = "COMPANY"

                        Case GallanexEnumorators.ACTParentEntityMode.Contact
                            PrimaryTableName = "CONTACT"

                        Case GallanexEnumorators.ACTParentEntityMode.Group
                            PrimaryTableName = "GROUP"

                        Case GallanexEnumorators.ACTParentEntityMode.Opportunity
                            PrimaryTableName = "OPPORTUNITY"

                    End Select

                    ' The link table is expected to hold both key columns, and each table's key is
                    ' its name followed by "ID". This is the same naming
                    ' GetKeyFieldNameCustomTable and GetKeyFieldNameACTEntity produce.
                    filterfields = " (" & EntityName & "." & EntityName & "ID = " & PrimaryTableName & "_" & EntityName & "." & EntityName & "ID) AND (" & PrimaryTableName & "_" & EntityName & "." & PrimaryTableName & "ID = " & PrimaryTableName & "." & PrimaryTableName & "ID)"

            End Select

        Catch ex As Exception

            LogError.Write(ex, "GetWhereStringforParent")

        End Try

        ' "" for any mode other than ACTOLEDB2, and also after a logged error.
        Return filterfields

    End Function

#End Region

End Class
