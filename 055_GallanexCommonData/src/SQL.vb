' Builds SQL text for the database behind the host ActFramework's OLE DB connection strings, runs
' it, and returns DataSets, DataTables, scalar values or lists of first-column values. Most query
' methods end in getSQLDataSet, which accepts only the ACTOLEDB2 data mode and throws for the
' other listed modes. The field-list, view-name, key-name and spill-over helpers each return a
' fragment. GetEntityDataSet and its Contact, Company, Group and Opportunity wrappers splice those
' fragments into SELECT, FROM and WHERE clauses, so the aliases and table names the helpers
' produce must stay in step with one another. Every method is Shared and the class keeps no state
' between calls.
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Collections
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.OleDb

Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.Framework.Base
Imports Act.Framework.Contacts
Imports Act.Framework.Considerations
Imports Act.Framework.RelatedInformation
Imports Act.Framework.Summary
Imports Act.Framework.ActivitySeries

Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities

''' <summary>
''' Holds only Shared functions. Each query builds a new connection on every call from the host
''' framework's connection strings, and nothing is cached in the class between calls.
''' </summary>
Public Class SQL

#Region " Functions for Opportunity Entities "

    ''' <summary>
    ''' Returns the OPPORTUNITY columns and, in practice, no rows. The filter compares the key with
    ''' a freshly generated GUID, which no stored opportunity is expected to carry, so the result
    ''' gives the table's column layout without any data.
    ''' </summary>
    Public Shared Function GetOpportunityDataRow(ByVal HostFramework As Act.Framework.ActFramework) As System.Data.DataSet
        Try
            Dim ssql As String = String.Empty
            ssql = "SELECT      OPPORTUNITY.*" & _
                    "  FROM       OPPORTUNITY" & _
                    " WHERE      ([OPPORTUNITY OPPORTUNITYID] = '" & System.Guid.NewGuid.ToString & "')"
            Return getSQLDataSet(HostFramework, GallanexEnumorators.EntityDataMode.ACTOLEDB2, ssql)

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Fetches one opportunity by key. Guid.ToString gives 36 hex digits and hyphens, so the value
    ''' can sit between quotes without escaping. The bracketed column name contains a space and
    ''' follows the same '&lt;table&gt; &lt;field&gt;' pattern used for other view columns in this
    ''' class.
    ''' </summary>
    Public Shared Function GetOpportunityDataRowByID(ByVal HostFramework As Act.Framework.ActFramework, ByVal OpportunityID As System.Guid) As System.Data.DataSet
        Try
            Dim ssql As String = String.Empty
            ssql = "SELECT      OPPORTUNITY.*" & _
                    "  FROM       OPPORTUNITY" & _
                    " WHERE      ([OPPORTUNITY OPPORTUNITYID] = '" & OpportunityID.ToString & "')"
            Return getSQLDataSet(HostFramework, GallanexEnumorators.EntityDataMode.ACTOLEDB2, ssql)

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Reads every opportunity row with no filter. The result grows with the table and is bounded
    ''' only by getSQLDataSet's 300-second command timeout.
    ''' </summary>
    Public Shared Function GetOpportunityDataRows(ByVal HostFramework As Act.Framework.ActFramework) As System.Data.DataSet
        Try
            Dim ssql As String = String.Empty
            ssql = "SELECT OPPORTUNITY.*" & _
                    " FROM OPPORTUNITY"
            Return getSQLDataSet(HostFramework, GallanexEnumorators.EntityDataMode.ACTOLEDB2, ssql)

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' WhereString is appended verbatim after 'FROM OPPORTUNITY ', so the caller must supply the
    ''' WHERE keyword and any ORDER BY itself. An empty string returns every row. Example: 'WHERE x
    ''' = 1' gives 'SELECT OPPORTUNITY.* FROM OPPORTUNITY WHERE x = 1'.
    ''' </summary>
    Public Shared Function GetOpportunityDataRows(ByVal HostFramework As Act.Framework.ActFramework, ByVal WhereString As String) As System.Data.DataSet
        Try
            Dim ssql As String = String.Empty
            ssql = "SELECT OPPORTUNITY.*" & _
                    " FROM OPPORTUNITY " & WhereString
            Return getSQLDataSet(HostFramework, GallanexEnumorators.EntityDataMode.ACTOLEDB2, ssql)

        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region

#Region " getSQLDataSet and getSQLGuids: ACTOLEDB2 "

    ''' <summary>
    ''' Assembles a query from four clause fragments, adds any missing keyword, then hands the text
    ''' to the single-string overload. The prefix test upper-cases the fragment and needs the
    ''' keyword followed by a space, so 'select Name' is kept as is while 'Name' becomes 'SELECT
    ''' Name'. SELECT and FROM must not be Nothing because ToUpper is called on them. A Nothing
    ''' WHERE or ORDER BY compares equal to an empty string in VB and is skipped. Example: ('Name',
    ''' 'CONTACT', 'x=1', '') gives 'SELECT Name FROM CONTACT WHERE x=1 '.
    ''' </summary>
    Public Shared Function getSQLDataSet(ByVal HostFramework As Act.Framework.ActFramework, ByVal EntityDataMode As GallanexEnumorators.EntityDataMode, ByVal SelectString As String, ByVal FromString As String, ByVal WhereString As String, ByVal OrderString As String) As System.Data.DataSet
        Dim sSQL As String = String.Empty
        If Not SelectString.ToUpper.StartsWith("SELECT ") Then SelectString = "SELECT " & SelectString
        If Not FromString.ToUpper.StartsWith("FROM ") Then FromString = "FROM " & FromString
        If WhereString <> String.Empty Then
            If Not WhereString.ToUpper.StartsWith("WHERE ") Then WhereString = "WHERE " & WhereString
        End If
        If OrderString <> String.Empty Then
            If Not OrderString.ToUpper.StartsWith("ORDER BY ") Then OrderString = "ORDER BY " & OrderString
        End If
        ' Empty WHERE or ORDER BY parts still get their separating spaces, which leaves only
        ' harmless trailing whitespace in the query.
        sSQL = SelectString + " " + FromString + " " + WhereString + " " + OrderString
        Return getSQLDataSet(HostFramework, EntityDataMode, sSQL)
    End Function
    ''' <summary>
    ''' Runs a complete SELECT and returns the rows in a new DataSet, under a table named
    ''' EntityItems. The data mode gates the call: ACTOLEDB2 is the only listed mode that continues,
    ''' and the four other listed modes throw. Any exception, including those from the mode gate, is
    ''' logged and then passed on to the caller.
    ''' </summary>
    Public Shared Function getSQLDataSet(ByVal HostFramework As Act.Framework.ActFramework, ByVal EntityDataMode As GallanexEnumorators.EntityDataMode, ByVal sSelectCommand As String) As System.Data.DataSet
        Dim dsEntityItems As New DataSet
        Dim conn As OleDbConnection = Nothing
        Try
            Select Case EntityDataMode
                Case GallanexEnumorators.EntityDataMode.ACTOLEDB1
                    ' Each unsupported mode throws before any connection is made, and its message
                    ' names the mode that was rejected.
                    Throw New Exception("getSQLDataSet: ACTOLEDB1 -Not supported at this time.")
                Case GallanexEnumorators.EntityDataMode.ACTOLEDB2
                    conn = New OleDbConnection(HostFramework.CurrentACTOLEDB2)
                Case GallanexEnumorators.EntityDataMode.ACTSDK
                    Throw New Exception("getSQLDataSet: ACTSDK -Not supported at this time.")
                Case GallanexEnumorators.EntityDataMode.SQLDataBase
                    Throw New Exception("getSQLDataSet: SQLDataBase - Not supported at this time.")
                Case GallanexEnumorators.EntityDataMode.WebService
                    Throw New Exception("getSQLDataSet: WebService - Not supported at this time.")
            End Select

            Dim sSQLCommand As String = sSelectCommand
            ' The command gets its own connection from the host's ACTOLEDB2 string. The data
            ' adapter's Fill opens a closed connection and closes it again afterward, so no
            ' explicit Open or Close is needed here.
            Dim dtOLEDB As New OleDbCommand(sSQLCommand, New OleDbConnection(HostFramework.CurrentACTOLEDB2))
            ' The timeout is in seconds: 300 lets a large view scan run for up to five minutes
            ' before an exception is raised.
            dtOLEDB.CommandTimeout = 300
            Dim da As New OleDb.OleDbDataAdapter(dtOLEDB)

            ' Disposing the adapter at the end of the Using block does not affect the DataSet it
            ' has already filled, which is returned to the caller.
            Using (da)
                Dim dsSource As New DataTable("EntityItems")
                ' Fill adds a table named EntityItems to the DataSet. GetRelationEntityDataRow
                ' later reads that table back as Tables(0).
                da.Fill(dsEntityItems, "EntityItems")
                Return dsEntityItems
            End Using
        Catch ex As Exception
            ' The error is logged under this method's name, then the same exception object is
            ' thrown on to the caller.
            LogError.Write(ex, "getSQLDataSet")
            Throw ex
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Follows the same flow as getSQLDataSet but fills a standalone DataTable named by TableName,
    ''' so a caller that needs one table skips the DataSet wrapper. It uses the same mode gate, the
    ''' same 300-second timeout and the same log-and-rethrow.
    ''' </summary>
    Public Shared Function getSQLDataTable(ByVal HostFramework As Act.Framework.ActFramework, ByVal EntityDataMode As GallanexEnumorators.EntityDataMode, ByVal sSelectCommand As String, ByVal TableName As String) As System.Data.DataTable
        Dim dtEntityItems As New DataTable(TableName)
        Dim conn As OleDbConnection = Nothing
        Try
            Select Case EntityDataMode
                Case GallanexEnumorators.EntityDataMode.ACTOLEDB1
                    Throw New Exception("getSQLDataSet: ACTOLEDB1 -Not supported at this time.")
                Case GallanexEnumorators.EntityDataMode.ACTOLEDB2
                    conn = New OleDbConnection(HostFramework.CurrentACTOLEDB2)
                Case GallanexEnumorators.EntityDataMode.ACTSDK
                    Throw New Exception("getSQLDataSet: ACTSDK -Not supported at this time.")
                Case GallanexEnumorators.EntityDataMode.SQLDataBase
                    Throw New Exception("getSQLDataSet: SQLDataBase - Not supported at this time.")
                Case GallanexEnumorators.EntityDataMode.WebService
                    Throw New Exception("getSQLDataSet: WebService - Not supported at this time.")
            End Select

            Dim sSQLCommand As String = sSelectCommand
            Dim dtOLEDB As New OleDbCommand(sSQLCommand, New OleDbConnection(HostFramework.CurrentACTOLEDB2))
            dtOLEDB.CommandTimeout = 300
            Dim da As New OleDb.OleDbDataAdapter(dtOLEDB)

            Using (da)
                ' Fill on a DataTable loads only the first result set the command returns.
                da.Fill(dtEntityItems)
                Return dtEntityItems
            End Using
        Catch ex As Exception
            LogError.Write(ex, "getSQLDataTable")
            Throw ex
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Clause-assembling overload for getSQLGuids. It applies the same keyword-prefix rules and the
    ''' same Nothing handling as the DataSet overload above.
    ''' </summary>
    Public Shared Function getSQLGuids(ByVal HostFramework As Act.Framework.ActFramework, ByVal EntityDataMode As GallanexEnumorators.EntityDataMode, ByVal SelectString As String, ByVal FromString As String, ByVal WhereString As String, ByVal OrderString As String) As ArrayList
        Dim sSQL As String = String.Empty
        If Not SelectString.ToUpper.StartsWith("SELECT ") Then SelectString = "SELECT " & SelectString
        If Not FromString.ToUpper.StartsWith("FROM ") Then FromString = "FROM " & FromString
        If WhereString <> String.Empty Then
            If Not WhereString.ToUpper.StartsWith("WHERE ") Then WhereString = "WHERE " & WhereString
        End If
        If OrderString <> String.Empty Then
            If Not OrderString.ToUpper.StartsWith("ORDER BY ") Then OrderString = "ORDER BY " & OrderString
        End If
        sSQL = SelectString + " " + FromString + " " + WhereString + " " + OrderString
        Return getSQLGuids(HostFramework, EntityDataMode, sSQL)
    End Function
    ''' <summary>
    ''' Returns the first column of every result row as an ArrayList, in reader order. Values are
    ''' added as the provider returns them, boxed and possibly DBNull, so the list holds GUIDs only
    ''' when the query selects a GUID column first. An empty result gives an empty list rather than
    ''' Nothing.
    ''' </summary>
    Public Shared Function getSQLGuids(ByVal HostFramework As Act.Framework.ActFramework, ByVal EntityDataMode As GallanexEnumorators.EntityDataMode, ByVal sSelectCommand As String) As ArrayList
        Dim arrGuids As New ArrayList
        Dim conn As OleDbConnection = Nothing
        Try
            Select Case EntityDataMode
                Case GallanexEnumorators.EntityDataMode.ACTOLEDB1
                    Throw New Exception("getSQLGuids: ACTOLEDB1 -Not supported at this time.")
                Case GallanexEnumorators.EntityDataMode.ACTOLEDB2
                    conn = New OleDbConnection(HostFramework.CurrentACTOLEDB2)
                Case GallanexEnumorators.EntityDataMode.ACTSDK
                    Throw New Exception("getSQLDataSet: ACTSDK -Not supported at this time.")
                Case GallanexEnumorators.EntityDataMode.SQLDataBase
                    Throw New Exception("getSQLDataSet: SQLDataBase - Not supported at this time.")
                Case GallanexEnumorators.EntityDataMode.WebService
                    Throw New Exception("getSQLDataSet: WebService - Not supported at this time.")
            End Select

            ' This method reads through a live DataReader instead of an adapter, so the connection
            ' is opened explicitly here. The Finally block closes it on both success and failure.
            conn.Open()
            Dim comand1 As New OleDbCommand
            ' String.Format still parses format items even when given no arguments, so any literal
            ' brace in the query text must be doubled ({{ or }}) or a FormatException is raised.
            comand1.CommandText = String.Format(sSelectCommand)
            comand1.Connection = conn
            Dim dr As OleDbDataReader = comand1.ExecuteReader()
            While dr.Read()
                ' dr(0) is the first column by position, whatever its name.
                arrGuids.Add(dr(0))
            End While
            Return arrGuids
        Catch ex As Exception
            LogError.Write(ex, "getSQLGuids")
            Throw ex
        Finally
            ' conn is still Nothing only when the mode check threw before the connection was
            ' created, so this guard keeps Finally from failing in that case.
            If conn IsNot Nothing Then
                conn.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Core builder for custom-entity queries. It selects the custom entity's view fields, can
    ''' left-join a parent custom entity through a DISTINCT subquery, can add the host contact
    ''' fields, can filter by the custom record's ID, and then runs the text through getSQLDataSet.
    ''' EntityManager is typed Object and is resolved at run time, so it must expose
    ''' ManagedEntity.Name. OrderString is appended verbatim and must carry its own ORDER BY
    ''' keyword.
    ''' </summary>
    Public Shared Function GetEntityDataSet(ByVal HostFramework As Act.Framework.ActFramework, ByVal EntityDataMode As GallanexEnumorators.EntityDataMode, ByVal EntityManager As Object, ByVal ParentEntityMode As GallanexEnumorators.ACTParentEntityMode, ByVal OrderString As String, ByVal sParentName As String, ByVal WhereString As String, ByVal lSelectACTEntityFields As Boolean, ByVal Guid As System.Guid) As DataSet
        Try
            ' Both ACTOLEDB1 and ACTOLEDB2 pass this check. For ACTOLEDB1, however, the view-name
            ' helper returns an empty name and getSQLDataSet throws, so only ACTOLEDB2 yields
            ' data.
            Select Case EntityDataMode
                Case GallanexEnumorators.EntityDataMode.ACTOLEDB1
                Case GallanexEnumorators.EntityDataMode.ACTOLEDB2
                Case Else
                    Throw New Exception("GetEntityDataSet: EntityDataMode not supported")
            End Select
            Dim SelectString As String
            ' Example: for a custom entity named 'Service Call', the list starts '
            ' Service_Call.[Service_CallID] AS [Service_Call Service_CallID]' and continues with
            ' one aliased column per field descriptor.
            SelectString = "SELECT  " & GetFieldsASfromCustomTable(EntityManager, ParentEntityMode, EntityDataMode) & " "
            Dim FromString As String
            FromString = "FROM  " & GetViewNameCustomTable(EntityManager, ParentEntityMode, EntityDataMode) & " "
            Dim sOrderString As String
            Dim sWhereString As String
            ' The prefix always has two spaces after WHERE. Later steps compare against exactly
            ' 'WHERE  ' to detect that the caller gave no condition, so this spacing and those
            ' comparisons must change together. A Nothing WhereString concatenates as empty.
            sWhereString = "WHERE  " & WhereString
            sOrderString = OrderString

            ' Add the specific information requested by the user
            Dim scViewNameCustomTable As String
            Dim scViewNameACTentity As String
            Dim scEntityTableName As String
            Dim scEntityKeyFieldName As String

            ' scViewNameCustomTable holds the same name used as the FROM target above. It
            ' qualifies the key in the parent join and the ID filter below.
            scViewNameCustomTable = GetViewNameCustomTable(EntityManager, ParentEntityMode, EntityDataMode)
            scViewNameACTentity = GetViewNameACTEntity(ParentEntityMode, EntityDataMode)
            scEntityTableName = GetTableNameACTEntity(ParentEntityMode)
            scEntityKeyFieldName = GetKeyFieldNameACTEntity(ParentEntityMode)

            Dim scParentEntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing
            Dim scParentCustomTableName As String = String.Empty
            Dim scParentCustomTableKeyFieldName As String = String.Empty
            ' A parent join is attempted only when a parent name is given and the manager lookup
            ' for that name returns a manager. Otherwise the query reads the custom view alone.
            If Not (sParentName Is Nothing) Then
                scParentEntityManager = CustomSubEntity.GetEntityManager(HostFramework, sParentName)
            End If
            If scParentEntityManager IsNot Nothing Then
                scParentCustomTableName = GetViewNameCustomTable(scParentEntityManager, ParentEntityMode, EntityDataMode)
                scParentCustomTableKeyFieldName = GetKeyFieldNameCustomTable(scParentEntityManager)

                ' Parent fields are appended with the '<parent stem> <field>' alias prefix from
                ' GetFieldsASfromCustomTable. This keeps them apart from child columns that share
                ' a display name.
                SelectString = SelectString & ", " & GetFieldsASfromCustomTable(scParentEntityManager, ParentEntityMode, EntityDataMode)


                ' The parent view is wrapped in SELECT DISTINCT and given its own view name as
                ' alias, so the ON clause can still qualify the parent key with that name. The
                ' subquery exposes the key under the bare alias '<name>ID', which is exactly the
                ' column the ON clause names. LEFT OUTER JOIN keeps child rows that have no
                ' matching parent, with null parent columns. The parent key is converted to
                ' CHAR(36), the length of a hyphenated GUID string, so it can be compared with
                ' ParentEntityID.
                FromString = "FROM " & scViewNameCustomTable & " LEFT OUTER JOIN  " & _
                             "( SELECT DISTINCT " & GetFieldsASfromCustomTableForDistinct(scParentEntityManager, ParentEntityMode, EntityDataMode) & _
                             " FROM " & scParentCustomTableName & ") as [" & scParentCustomTableName & "] ON " & _
                             scViewNameCustomTable & ".ParentEntityID = CONVERT([CHAR](36)," & scParentCustomTableName & "." & scParentCustomTableKeyFieldName & ") "
            End If
            ' Contact columns are added only when the parent mode is Contact and the caller asks
            ' for them. For the other parent modes, lSelectACTEntityFields has no effect.
            If ParentEntityMode = GallanexEnumorators.ACTParentEntityMode.Contact And lSelectACTEntityFields = True Then 'This part gets the ACT Contact fields
                Select Case EntityDataMode
                    Case GallanexEnumorators.EntityDataMode.ACTOLEDB1
                        SelectString = SelectString & ", VRP_CONTACT.*, VRP_CONTACT.[CONTACT CONTACTID] "
                    Case GallanexEnumorators.EntityDataMode.ACTOLEDB2
                        ' The list from GetFieldsASfromACTTable prefixes every alias with 'CONTACT
                        ' ', so contact columns cannot clash with the custom entity's '<name>
                        ' <field>' aliases.
                        SelectString = SelectString & "," & GetFieldsASfromACTTable(HostFramework, ACTData.ACTTableName.Contact, EntityDataMode)
                    Case Else
                        Throw New Exception("GetEntityDataSet: EntityDataMode not supported")
                End Select
                Select Case EntityDataMode
                    Case GallanexEnumorators.EntityDataMode.ACTOLEDB1
                        FromString = FromString & ", VRP_CONTACT "
                    Case GallanexEnumorators.EntityDataMode.ACTOLEDB2
                        ' The link view CONTACT_<view> and CONTACT are added as comma joins with
                        ' no condition here. The caller's WhereString must relate them to the
                        ' custom view, as the text from GetWhereStringforParent does, or every
                        ' custom row pairs with every contact.
                        FromString = FromString & ", CONTACT_" & scViewNameCustomTable & ", CONTACT "
                    Case Else
                        Throw New Exception("GetEntityDataSet: EntityDataMode not supported")
                End Select
            End If
            ' A Guid compared with Nothing is compared with its default value, Guid.Empty, so the
            ' wrappers that pass Nothing get no ID filter. Example on view Service_Call with ID g:
            ' an empty caller condition gives 'WHERE   (Service_Call.[Service_CallID] = 'g')'. A
            ' caller condition of 'x = 1' gives 'WHERE  x = 1 AND  (Service_Call.[Service_CallID]
            ' = 'g')'.
            If Guid <> Nothing Then
                sWhereString = sWhereString & _
                IIf(sWhereString = String.Empty, " ", IIf(sWhereString = "WHERE  ", "", " AND ")) & _
                " (" & scViewNameCustomTable & ".[" & scViewNameCustomTable & "ID] = '" & Guid.ToString & "')"
            End If
            ' A WHERE keyword with nothing after it would be a syntax error, so the bare prefix is
            ' dropped when no condition was added.
            If sWhereString = "WHERE  " Then sWhereString = String.Empty
            ' The four clauses are joined with single spaces, and empty clauses only add
            ' whitespace.
            Return getSQLDataSet(HostFramework, EntityDataMode, SelectString + " " + FromString + " " + sWhereString + " " + sOrderString)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    'Contact
    Public Shared Function GetEntityDataSetForContactByGuid(ByVal HostFramework As Act.Framework.ActFramework, _
                                                            ByVal EntityDataMode As GallanexEnumorators.EntityDataMode, _
                                                            ByVal EntityManager As Object, _
                                                            ByVal Order As String, _
                                                            ByVal Where As String, _
                                                            ByVal SelectContactFields As Boolean, _
                                                            ByVal ParentEntityName As String, _
                                                            ByVal ContactGuid As System.Guid) As DataSet

        ' Fixes the parent mode to Contact and reorders the arguments into GetEntityDataSet's
        ' order: order, parent name, where, flag, ID. ContactGuid filters on the custom view's own
        ' ID column, not on a contact ID.
        Return GetEntityDataSet(HostFramework, EntityDataMode, EntityManager, GallanexEnumorators.ACTParentEntityMode.Contact, Order, ParentEntityName, Where, SelectContactFields, ContactGuid)
    End Function
    Public Shared Function GetEntityDataSetForContacts(ByVal HostFramework As Act.Framework.ActFramework, _
                                                       ByVal EntityDataMode As GallanexEnumorators.EntityDataMode, _
                                                       ByVal EntityManager As Object, _
                                                       ByVal Order As String, _
                                                       ByVal Where As String, _
                                                       ByVal SelectContactFields As Boolean, _
                                                       ByVal ParentEntityName As String) As DataSet
        ' Passing Nothing for the Guid gives Guid.Empty, which GetEntityDataSet treats as no ID
        ' filter. Every row matching Where and the optional parent join is returned.
        Return GetEntityDataSet(HostFramework, EntityDataMode, EntityManager, GallanexEnumorators.ACTParentEntityMode.Contact, Order, ParentEntityName, Where, SelectContactFields, Nothing)
    End Function

    'Company
    Public Shared Function GetEntityDataSetForCompanyByGuid(ByVal HostFramework As Act.Framework.ActFramework, _
                                                            ByVal EntityDataMode As GallanexEnumorators.EntityDataMode, _
                                                            ByVal EntityManager As Object, _
                                                            ByVal Order As String, _
                                                            ByVal Where As String, _
                                                            ByVal SelectCompanyFields As Boolean, _
                                                            ByVal ParentEntityName As String, _
                                                            ByVal CompanyGuid As System.Guid) As DataSet

        ' Company parent mode. No company columns are added even when SelectCompanyFields is True,
        ' because GetEntityDataSet adds host columns only for Contact. CompanyGuid filters on the
        ' custom view's own ID column.
        Return GetEntityDataSet(HostFramework, EntityDataMode, EntityManager, GallanexEnumorators.ACTParentEntityMode.Company, Order, ParentEntityName, Where, SelectCompanyFields, CompanyGuid)
    End Function
    Public Shared Function GetEntityDataSetForCompanies(ByVal HostFramework As Act.Framework.ActFramework, _
                                                       ByVal EntityDataMode As GallanexEnumorators.EntityDataMode, _
                                                       ByVal EntityManager As Object, _
                                                       ByVal Order As String, _
                                                       ByVal Where As String, _
                                                       ByVal SelectCompanyFields As Boolean, _
                                                       ByVal ParentEntityName As String) As DataSet
        ' List form of the Company query. The Guid argument is Nothing, so only Where and the
        ' optional parent join narrow the rows.
        Return GetEntityDataSet(HostFramework, EntityDataMode, EntityManager, GallanexEnumorators.ACTParentEntityMode.Company, Order, ParentEntityName, Where, SelectCompanyFields, Nothing)
    End Function

    'Group
    Public Shared Function GetEntityDataSetForGroupByGuid(ByVal HostFramework As Act.Framework.ActFramework, _
                                                            ByVal EntityDataMode As GallanexEnumorators.EntityDataMode, _
                                                            ByVal EntityManager As Object, _
                                                            ByVal Order As String, _
                                                            ByVal Where As String, _
                                                            ByVal SelectGroupFields As Boolean, _
                                                            ByVal ParentEntityName As String, _
                                                            ByVal GroupGuid As System.Guid) As DataSet

        ' Group parent mode. As with Company, the select-fields flag adds no host columns, and
        ' GroupGuid filters on the custom view's own ID column.
        Return GetEntityDataSet(HostFramework, EntityDataMode, EntityManager, GallanexEnumorators.ACTParentEntityMode.Group, Order, ParentEntityName, Where, SelectGroupFields, GroupGuid)
    End Function
    Public Shared Function GetEntityDataSetForGroups(ByVal HostFramework As Act.Framework.ActFramework, _
                                                       ByVal EntityDataMode As GallanexEnumorators.EntityDataMode, _
                                                       ByVal EntityManager As Object, _
                                                       ByVal Order As String, _
                                                       ByVal Where As String, _
                                                       ByVal SelectGroupFields As Boolean, _
                                                       ByVal ParentEntityName As String) As DataSet
        ' List form of the Group query, with no ID filter.
        Return GetEntityDataSet(HostFramework, EntityDataMode, EntityManager, GallanexEnumorators.ACTParentEntityMode.Group, Order, ParentEntityName, Where, SelectGroupFields, Nothing)
    End Function

    'Opportunity
    Public Shared Function GetEntityDataSetForOpportunitiesByGuid(ByVal HostFramework As Act.Framework.ActFramework, ByVal EntityDataMode As GallanexEnumorators.EntityDataMode, ByVal EntityManager As Object, ByVal Order As String, ByVal Where As String, ByVal SelectGroupFields As Boolean, ByVal ParentEntityName As String, ByVal OppGuid As System.Guid) As DataSet
        ' Opportunity parent mode. The Boolean reaches lSelectACTEntityFields, which adds no
        ' columns outside Contact mode. OppGuid filters on the custom view's own ID column.
        Return GetEntityDataSet(HostFramework, EntityDataMode, EntityManager, GallanexEnumorators.ACTParentEntityMode.Opportunity, Order, ParentEntityName, Where, SelectGroupFields, OppGuid)
    End Function
    Public Shared Function GetEntityDataSetForOpportunities(ByVal HostFramework As Act.Framework.ActFramework, _
                                                            ByVal EntityDataMode As GallanexEnumorators.EntityDataMode, _
                                                            ByVal EntityManager As Object, _
                                                            ByVal Order As String, _
                                                            ByVal Where As String, _
                                                            ByVal SelectOpportunityFields As Boolean, _
                                                            ByVal ParentEntityName As String) As DataSet
        ' List form of the Opportunity query, with no ID filter.
        Return GetEntityDataSet(HostFramework, EntityDataMode, EntityManager, GallanexEnumorators.ACTParentEntityMode.Opportunity, Order, ParentEntityName, Where, SelectOpportunityFields, Nothing)
    End Function

#End Region

    ''' <summary>
    ''' Runs a query and returns, via ExecuteScalar, the first column of the first row, or Nothing
    ''' when no rows come back. The connection is opened and closed within each call. On any error
    ''' the exception is logged, not rethrown, and String.Empty is returned instead, so callers get
    ''' a value rather than an exception.
    ''' </summary>
    Public Shared Function GetHighestValue(ByVal HostFramework As Act.Framework.ActFramework, ByVal queryString As String) As Object
        ' Uses the same CurrentACTOLEDB2 connection string as getSQLDataSet, so it reads the same
        ' database as the query methods above.
        Dim connection As New OleDbConnection(HostFramework.CurrentACTOLEDB2.ToString)
        Try
            Dim objectEntity As Object = Nothing
            Dim command As OleDbCommand = New OleDbCommand(queryString, connection)
            connection.Open()
            objectEntity = command.ExecuteScalar()
            connection.Close()
            Return objectEntity
        Catch ex As Exception
            LogError.Write(ex, "SQLACT:GetHighestValue")
        Finally
            ' This Close runs on both paths. On success the connection was already closed, and
            ' closing a closed OleDbConnection has no effect.
            connection.Close()
        End Try
        Return String.Empty
    End Function

    ''' <summary>
    ''' Concatenates the second column (position 1) of every row into one string, each value
    ''' followed by a newline. No rows give an empty string. It connects through SqlClient using the
    ''' host's CurrentACTOLEDB string, so that string must be in a form SqlConnection accepts. Any
    ''' failure is rethrown as a new Exception whose text holds the messages of the whole
    ''' inner-exception chain.
    ''' </summary>
    Public Shared Function GetHighestValueSQL(ByVal HostFramework As Act.Framework.ActFramework, ByVal commandText As String) As String
        Dim scReturn As String = String.Empty
        Dim reader As SqlDataReader = Nothing
        Dim SQLConnection As SqlConnection = Nothing

        Try
            Try
                ' GetConnection both creates and opens the connection. A failure in either step is
                ' replaced by an exception whose message includes the connection string, and the
                ' outer handler below then wraps that exception too.
                SQLConnection = SQL.GetConnection(HostFramework.CurrentACTOLEDB.ToString)
            Catch ex2 As Exception
                Throw New Exception("GetHighestValueSQL: The connection with the database can´t be established: " + HostFramework.CurrentACTOLEDB.ToString)
            End Try
            ' SQLACTHelper.ExecuteReader supplies the reader over SQLConnection. The Finally block
            ' disposes both the reader and the connection.
            reader = SQLACTHelper.ExecuteReader(SQLConnection, CommandType.Text, commandText)
            While reader.Read
                ' GetValue(1) needs at least two columns in the result. The & operator converts
                ' each value to text before the newline is added.
                scReturn = scReturn & reader.GetValue(1) & Environment.NewLine
            End While
        Catch ex As Exception
            Dim errorMessages As String = ""

            Dim ex2 As Exception = ex
            ' Walks from the outer exception down through each InnerException, so the final
            ' message lists every layer, each followed by a blank line.
            While Not (ex2 Is Nothing)
                errorMessages &= ex2.Message & Environment.NewLine & Environment.NewLine
                ex2 = ex2.InnerException
            End While

            Dim msg As String = String.Format( _
                "There are some problems while trying to use the Data Access Application block, please check the following error messages: {0}" & _
                Environment.NewLine & _
                "This test requires some modifications to the Northwind database. Please make sure the database has been initialized using the SetUpDataBase.bat database script, or from the  Install Quickstart option on the Start menu.", _
                errorMessages)

            ' The caught exception is not attached as InnerException; only its message text
            ' survives in the new exception.
            Throw New Exception(msg)
        Finally
            ' This disposal runs both after success and after the rethrow. Either object may still
            ' be Nothing if the failure came before it was assigned.
            If Not reader Is Nothing Then
                reader.Dispose()
            End If
            If Not SQLConnection Is Nothing Then
                SQLConnection.Dispose()
            End If
        End Try
        Return scReturn
    End Function

    ''' <summary>
    ''' Returns a SqlConnection that is already open. The caller owns it and must dispose it, as
    ''' GetHighestValueSQL does in its Finally block. If Open throws, the connection is never
    ''' returned.
    ''' </summary>
    Public Shared Function GetConnection( _
        ByVal connectionString As String) As SqlConnection

        Dim connection As New SqlConnection(connectionString)
        connection.Open()

        Return connection
    End Function

    ''' <summary>
    ''' Maps a parent mode to the key column name of the host table. Any mode not listed falls back
    ''' to CONTACTID.
    ''' </summary>
    Public Shared Function GetKeyFieldNameACTEntity(ByVal ACTParentEntityMode As GallanexEnumorators.ACTParentEntityMode) As String
        Try
            Dim ReturnString As String = "CONTACTID"
            Select Case ACTParentEntityMode
                Case GallanexEnumorators.ACTParentEntityMode.Contact
                    ReturnString = "CONTACTID"
                Case GallanexEnumorators.ACTParentEntityMode.Company
                    ReturnString = "COMPANYID"
                Case GallanexEnumorators.ACTParentEntityMode.Group
                    ReturnString = "GROUPID"
                Case GallanexEnumorators.ACTParentEntityMode.Opportunity
                    ReturnString = "OPPORTUNITYID"
            End Select
            Return ReturnString
        Catch ex As Exception
            LogError.Write(ex, "GetTableNameACTEntity")
        End Try
        Return String.Empty
    End Function

    ''' <summary>
    ''' Builds the custom entity's key column name by turning spaces into underscores and appending
    ''' ID, so 'Service Call' gives 'Service_CallID'. Any exception, such as one from a Nothing
    ''' manager, is logged and the result is an empty string.
    ''' </summary>
    Public Shared Function GetKeyFieldNameCustomTable(ByVal cEntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)) As String
        Try
            Dim ReturnString As String = cEntityManager.ManagedEntity.Name.Replace(" ", "_") & "ID"
            Return ReturnString
        Catch ex As Exception
            LogError.Write(ex, "GetFieldNameCustomTable")
        End Try
        Return String.Empty
    End Function

    ''' <summary>
    ''' Maps a parent mode to the host table name, falling back to CONTACT for unlisted modes. The
    ''' names match GetViewNameACTEntity's results for ACTOLEDB2.
    ''' </summary>
    Public Shared Function GetTableNameACTEntity(ByVal ACTParentEntityMode As GallanexEnumorators.ACTParentEntityMode) As String
        Try
            Dim ReturnString As String = "CONTACT"
            Select Case ACTParentEntityMode
                Case GallanexEnumorators.ACTParentEntityMode.Contact
                    ReturnString = "CONTACT"
                Case GallanexEnumorators.ACTParentEntityMode.Company
                    ReturnString = "COMPANY"
                Case GallanexEnumorators.ACTParentEntityMode.Group
                    ReturnString = "GROUP"
                Case GallanexEnumorators.ACTParentEntityMode.Opportunity
                    ReturnString = "OPPORTUNITY"
            End Select
            Return ReturnString
        Catch ex As Exception
            LogError.Write(ex, "GetTableNameACTEntity")
        End Try
        Return String.Empty
    End Function

    ''' <summary>
    ''' Applies the same underscore conversion as GetKeyFieldNameCustomTable, without the ID suffix.
    ''' The field-list builders use the result as both the alias prefix and the key stem.
    ''' </summary>
    Public Shared Function GetKeyTableNameCustomTable(ByVal cEntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)) As String
        Try
            Dim ReturnString As String = cEntityManager.ManagedEntity.Name.Replace(" ", "_")
            Return ReturnString
        Catch ex As Exception
            LogError.Write(ex, "GetTableNameCustomTable")
        End Try
        Return String.Empty
    End Function

    ''' <summary>
    ''' Returns the view name of a host entity for the given data mode. Under ACTOLEDB2 it is the
    ''' plain table name. The other listed modes throw, which is logged here and becomes an empty
    ''' string, while a mode not listed at all keeps the VRP_CONTACT default. The final Replace and
    ''' ToUpper turn any spaces into underscores and upper-case the name.
    ''' </summary>
    Public Shared Function GetViewNameACTEntity(ByVal ACTParentEntityMode As GallanexEnumorators.ACTParentEntityMode, ByVal EntityDataMode As GallanexEnumorators.EntityDataMode) As String
        Try
            Dim ReturnString As String = "VRP_CONTACT"
            Select Case EntityDataMode
                Case GallanexEnumorators.EntityDataMode.ACTOLEDB1
                    Throw New Exception("GetViewNameACTEntity: ACTOLEDB1 -Not supported at this time.")
                Case GallanexEnumorators.EntityDataMode.ACTOLEDB2
                    Select Case ACTParentEntityMode
                        Case GallanexEnumorators.ACTParentEntityMode.Contact
                            ReturnString = "CONTACT"
                        Case GallanexEnumorators.ACTParentEntityMode.Company
                            ReturnString = "COMPANY"
                        Case GallanexEnumorators.ACTParentEntityMode.Group
                            ReturnString = "GROUP"
                        Case GallanexEnumorators.ACTParentEntityMode.Opportunity
                            ReturnString = "OPPORTUNITY"
                        Case Else
                    End Select
                Case GallanexEnumorators.EntityDataMode.ACTSDK
                    Throw New Exception("getSQLDataSet: ACTSDK -Not supported at this time.")
                Case GallanexEnumorators.EntityDataMode.SQLDataBase
                    Throw New Exception("getSQLDataSet: SQLDataBase - Not supported at this time.")
                Case GallanexEnumorators.EntityDataMode.WebService
                    Throw New Exception("getSQLDataSet: WebService - Not supported at this time.")
            End Select

            Return ReturnString.Replace(" ", "_").ToUpper
        Catch ex As Exception
            LogError.Write(ex, "GetViewNameACTEntity")
        End Try
        Return String.Empty
    End Function

    ''' <summary>
    ''' Returns the custom entity's view name: ManagedEntity.Name with spaces turned into
    ''' underscores. The parent mode does not affect the result. ACTOLEDB1 throws, which is logged
    ''' and returns an empty string, and modes not listed also give an empty string.
    ''' </summary>
    Public Shared Function GetViewNameCustomTable(ByVal cEntityManager As Object, ByVal ACTParentEntityMode As GallanexEnumorators.ACTParentEntityMode, ByVal EntityDataMode As GallanexEnumorators.EntityDataMode) As String
        Try
            Dim ReturnString As String = String.Empty
            Select Case EntityDataMode
                Case GallanexEnumorators.EntityDataMode.ACTOLEDB1
                    Throw New Exception("GetViewNameCustomTable: ACTOLEDB1 -Not supported at this time.")
                Case GallanexEnumorators.EntityDataMode.ACTOLEDB2
                    ' cEntityManager is typed Object, so ManagedEntity.Name is looked up at run
                    ' time. If the object lacks that member, the exception is caught and logged
                    ' and an empty string is returned.
                    ReturnString = cEntityManager.ManagedEntity.Name.Replace(" ", "_")
            End Select
            Return ReturnString
        Catch ex As Exception
            LogError.Write(ex, "GetViewNameCustomTable")
        End Try
        Return String.Empty
    End Function

    ''' <summary>
    ''' Builds the column list for the DISTINCT parent subquery in GetEntityDataSet. Columns keep
    ''' bare aliases: the key as '&lt;stem&gt;ID' and each field under its display name. The outer
    ''' query can then reach them through the subquery alias by those names.
    ''' </summary>
    Public Shared Function GetFieldsASfromCustomTableForDistinct(ByVal cEntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex), ByVal ACTParentEntityMode As GallanexEnumorators.ACTParentEntityMode, ByVal EntityDataMode As GallanexEnumorators.EntityDataMode) As String
        Try
            Dim ViewName As String = GetViewNameCustomTable(cEntityManager, ACTParentEntityMode, EntityDataMode)
            Dim KeyField As String = GetKeyTableNameCustomTable(cEntityManager)
            Dim ReturnString As String = String.Empty
            ' Example: for 'Service Call' the list begins ' Service_Call.[Service_CallID] AS
            ' [Service_CallID]'.
            ReturnString = " " & ViewName & ".[" & KeyField & "ID] AS [" & KeyField & "ID]"
            ' The CType to MutableEntityManager gives access to GetFieldDescriptors. The loop
            ' emits one column per descriptor, in descriptor order.
            For Each dbf As Act.Framework.ComponentModel.DBFieldDescriptor In CType(cEntityManager, Act.Framework.MutableEntities.MutableEntityManager).GetFieldDescriptors
                ' Descriptors of field type 5 or 14 are not read from a column of their own. The
                ' row's ChildEntityName column is selected under that field's display name
                ' instead.
                If dbf.ACTFieldType = 5 Or dbf.ACTFieldType = 14 Then
                    ReturnString = ReturnString & ", " & ViewName & ".[ChildEntityName] AS [" & dbf.DisplayName & "]" 'I use this case only because this file is used by the email broadcasting software, so it will be confusing to users if I use this multi values field.
                Else
                    ReturnString = ReturnString & ", " & ViewName & ".[" & dbf.DisplayName & "] AS [" & dbf.DisplayName & "]"
                End If
            Next
            Return ReturnString
        Catch ex As Exception
            LogError.Write(ex, "GetTableNameACTEntity")
        End Try
        Return String.Empty
    End Function

    ''' <summary>
    ''' Builds the main column list for a custom entity. Every column is aliased '&lt;stem&gt;
    ''' &lt;display name&gt;', so it cannot clash with another entity's columns in a joined query.
    ''' Under ACTOLEDB2, five system fields are read from view columns whose names differ from the
    ''' descriptor's column name. Other fields use their display name as the column name.
    ''' </summary>
    Public Shared Function GetFieldsASfromCustomTable(ByVal cEntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex), ByVal ACTParentEntityMode As GallanexEnumorators.ACTParentEntityMode, ByVal EntityDataMode As GallanexEnumorators.EntityDataMode) As String
        Try
            Dim ViewName As String = GetViewNameCustomTable(cEntityManager, ACTParentEntityMode, EntityDataMode)
            Dim KeyField As String = GetKeyTableNameCustomTable(cEntityManager)
            Dim ReturnString As String = String.Empty
            ' The key column is aliased '<stem> <stem>ID', for example [Service_Call
            ' Service_CallID]. The parent join and callers reading the result rely on this form.
            ReturnString = " " & ViewName & ".[" & KeyField & "ID] AS [" & KeyField & " " & KeyField & "ID]"
            For Each dbf As Act.Framework.ComponentModel.DBFieldDescriptor In CType(cEntityManager, Act.Framework.MutableEntities.MutableEntityManager).GetFieldDescriptors
                If dbf.ACTFieldType = 5 Or dbf.ACTFieldType = 14 Then
                    ReturnString = ReturnString & ", " & ViewName & ".[ChildEntityName] AS [" & KeyField & " " & dbf.DisplayName & "]" 'I use this case only because this file is used by the email broadcasting software, so it will be confusing to users if I use this multi values field.
                Else
                    ' For modes other than ACTOLEDB1 and ACTOLEDB2, ordinary fields add nothing,
                    ' which leaves only the key and any type 5 or 14 columns.
                    Select Case EntityDataMode
                        Case GallanexEnumorators.EntityDataMode.ACTOLEDB1
                            ReturnString = ReturnString & ", " & ViewName & ".[" & dbf.DisplayName & "] AS [" & KeyField & " " & dbf.DisplayName & "]"
                        Case GallanexEnumorators.EntityDataMode.ACTOLEDB2
                            ' The five system columns are mapped by the descriptor's ColumnName to
                            ' the view's own names. The alias still uses the display name, so
                            ' callers see the same result column name in both modes.
                            Select Case dbf.ColumnName
                                Case Is = "CREATEDATE"
                                    ReturnString = ReturnString & ", " & ViewName & ".CREATE_DATE AS [" & KeyField & " " & dbf.DisplayName & "]"
                                Case Is = "EDITDATE"
                                    ReturnString = ReturnString & ", " & ViewName & ".EDIT_DATE AS [" & KeyField & " " & dbf.DisplayName & "]"
                                Case Is = "CREATEUSERNAME"
                                    ReturnString = ReturnString & ", " & ViewName & ".RECORD_CREATOR AS [" & KeyField & " " & dbf.DisplayName & "]"
                                Case Is = "EDITUSERNAME"
                                    ReturnString = ReturnString & ", " & ViewName & ".LAST_EDITED_BY AS [" & KeyField & " " & dbf.DisplayName & "]"
                                Case Is = "MANAGERUSERNAME"
                                    ReturnString = ReturnString & ", " & ViewName & ".RECORD_MANAGER AS [" & KeyField & " " & dbf.DisplayName & "]"
                                Case Else
                                    ReturnString = ReturnString & ", " & ViewName & ".[" & dbf.DisplayName & "] AS [" & KeyField & " " & dbf.DisplayName & "]"
                            End Select
                    End Select
                End If
            Next
            Return ReturnString
        Catch ex As Exception
            LogError.Write(ex, "GetTableNameACTEntity")
        End Try
        Return String.Empty
    End Function

    ''' <summary>
    ''' Builds the host contact column list for GetEntityDataSet, with each column aliased '[CONTACT
    ''' &lt;display name&gt;]'. Only the Contact table is handled; Company, Group and Opportunity
    ''' return an empty string. An unsupported mode throws inside the Try, which is logged and also
    ''' yields an empty string.
    ''' </summary>
    Public Shared Function GetFieldsASfromACTTable(ByVal HostFramework As Act.Framework.ActFramework, ByVal ACTDatabasesTypes As ACTData.ACTTableName, ByVal EntityDataMode As GallanexEnumorators.EntityDataMode) As String
        Try
            Dim ReturnString As String = String.Empty
            Select Case ACTDatabasesTypes
                Case ACTData.ACTTableName.Contact
                    ' Column used in place of any field of type 5 or 14. It is replaced by the
                    ' alias of the first descriptor that has an alias and field type 1.
                    Dim companyfieldname As String = "Company"
                    For Each dbf1 As Act.Framework.Contacts.ContactFieldDescriptor In HostFramework.Contacts.GetFieldDescriptors
                        ' Exit For stops at the first match, so when several descriptors qualify,
                        ' only the first in descriptor order is used.
                        If dbf1.Alias IsNot Nothing Then
                            If dbf1.ACTFieldType = 1 Then
                                companyfieldname = dbf1.Alias
                                Exit For
                            End If
                        End If
                    Next

                    Select Case EntityDataMode
                        Case GallanexEnumorators.EntityDataMode.ACTOLEDB1
                            ReturnString = " VRP_CONTACT.[CONTACT CONTACTID] AS [CONTACT CONTACTID]"
                            For Each dbf As Act.Framework.Contacts.ContactFieldDescriptor In HostFramework.Contacts.GetFieldDescriptors
                                ' Only descriptors stored in TBL_CONTACT contribute here. The
                                ' secondary-contact and access views are skipped, and fields in
                                ' other tables are covered by the spill-over helpers further down.
                                Select Case dbf.TableName
                                    Case "VWT_SECONDARY_CONTACT"
                                        'don't include for now
                                    Case "VWT_CONTACTACCESS"
                                        'don't include for now
                                    Case "TBL_CONTACT"
                                        If dbf.ACTFieldType = 5 Or dbf.ACTFieldType = 14 Then
                                            ' A field of type 5 or 14 is replaced by the company
                                            ' column found above, still aliased under the field's
                                            ' own display name.
                                            ReturnString = ReturnString & ", VRP_CONTACT.[CONTACT " & companyfieldname & "] AS [CONTACT " & dbf.DisplayName & "]" 'I use this case only because this file is used by the email broadcasting software, so it will be confusing to users if I use this multi values field.
                                        Else
                                            ' Two display names are left out of the list by exact
                                            ' match; every other TBL_CONTACT field is added.
                                            Select Case dbf.DisplayName
                                                Case "Private"
                                                    'don't include for now
                                                Case "P_CLP70_ReferredBy"
                                                    Dim derror As String = "D"
                                                Case Else
                                                    ReturnString = ReturnString & ", VRP_CONTACT.[CONTACT " & dbf.DisplayName & "] AS [CONTACT " & dbf.DisplayName & "]"
                                            End Select
                                        End If
                                End Select
                            Next
                        Case GallanexEnumorators.EntityDataMode.ACTOLEDB2
                            ' ACTOLEDB2 reads from the CONTACT view, whose key column is CONTACTID
                            ' with no table prefix, unlike the ACTOLEDB1 view's [CONTACT
                            ' CONTACTID].
                            ReturnString = " CONTACT.[CONTACTID] AS [CONTACT CONTACTID]"
                            For Each dbf As Act.Framework.Contacts.ContactFieldDescriptor In HostFramework.Contacts.GetFieldDescriptors
                                Select Case dbf.TableName
                                    Case "VWT_SECONDARY_CONTACT"
                                        'don't include for now
                                    Case "VWT_CONTACTACCESS"
                                        'don't include for now
                                    Case "TBL_CONTACT"
                                        If dbf.ACTFieldType = 5 Or dbf.ACTFieldType = 14 Then
                                            ReturnString = ReturnString & ", CONTACT.[" & companyfieldname & "] AS [CONTACT " & dbf.DisplayName & "]" 'I use this case only because this file is used by the email broadcasting software, so it will be confusing to users if I use this multi values field.
                                        Else
                                            Select Case dbf.DisplayName
                                                Case "Private"
                                                    'don't include for now
                                                Case "P_CLP70_ReferredBy"
                                                    Dim derror As String = "D"
                                                Case Else
                                                    ' Applies the same five system-column renames as
                                                    ' GetFieldsASfromCustomTable to the CONTACT view.
                                                    Select Case dbf.ColumnName
                                                        Case Is = "CREATEDATE"
                                                            ReturnString = ReturnString & ", CONTACT.CREATE_DATE AS [CONTACT " & dbf.DisplayName & "]"
                                                        Case Is = "EDITDATE"
                                                            ReturnString = ReturnString & ", CONTACT.EDIT_DATE AS [CONTACT " & dbf.DisplayName & "]"
                                                        Case Is = "CREATEUSERNAME"
                                                            ReturnString = ReturnString & ", CONTACT.RECORD_CREATOR AS [CONTACT " & dbf.DisplayName & "]"
                                                        Case Is = "EDITUSERNAME"
                                                            ReturnString = ReturnString & ", CONTACT.LAST_EDITED_BY AS [CONTACT " & dbf.DisplayName & "]"
                                                        Case Is = "MANAGERUSERNAME"
                                                            ReturnString = ReturnString & ", CONTACT.RECORD_MANAGER AS [CONTACT " & dbf.DisplayName & "]"
                                                        Case Else
                                                            ' VB treats Nothing as an empty string when
                                                            ' comparing strings, so both a missing and an empty
                                                            ' alias fall back to the display name as the column
                                                            ' name.
                                                            If dbf.Alias <> Nothing Then
                                                                ReturnString = ReturnString & ", CONTACT.[" & dbf.Alias & "] AS [CONTACT " & dbf.DisplayName & "]"
                                                            Else
                                                                ReturnString = ReturnString & ", CONTACT.[" & dbf.DisplayName & "] AS [CONTACT " & dbf.DisplayName & "]"
                                                            End If
                                                    End Select
                                            End Select
                                        End If
                                End Select
                            Next
                        Case Else
                            Throw New Exception("GetFieldsASfromACTTable: EntityDataMode not supported")
                    End Select
                Case ACTData.ACTTableName.Company
                Case ACTData.ACTTableName.Group
                Case ACTData.ACTTableName.Opportunity
            End Select

            Return ReturnString
        Catch ex As Exception
            LogError.Write(ex, "GetTableNameACTEntity")
        End Try
        Return String.Empty
    End Function

    ''' <summary>
    ''' Builds a WHERE condition that relates a custom entity to a host view through the link view
    ''' '&lt;host&gt;_&lt;entity&gt;'. The entity key must match the link view's copy, and the link
    ''' view's host key must match the host view. GetEntityDataSet's contact comma join depends on
    ''' such a condition. Example: EntityName 'Service_Call' with CONTACT gives
    ''' '(Service_Call.Service_CallID = CONTACT_Service_Call.Service_CallID) AND
    ''' (CONTACT_Service_Call.CONTACTID = CONTACT.CONTACTID)'. Modes other than ACTOLEDB2 give an
    ''' empty string.
    ''' </summary>
    Public Shared Function GetWhereStringforParent(ByVal EntityName As String, ByVal EntityDataMode As GallanexEnumorators.EntityDataMode)
        'This should be called: GetFieldsASfromCustomTable_join
        'We have this because the original function does not work when there is a WHERE clause. It works only when there is a FROM clause
        'We also have this because the original function does not work when the SELECT sentence includes the joining fields even if the WHERE clause has "WHERE  " (i.e, the where section is empty.

        Dim Where As String = String.Empty

        Try
            Select Case EntityDataMode
                Case GallanexEnumorators.EntityDataMode.ACTOLEDB1 'Not supported now
                    Throw New Exception("GetWhereStringforParent: ACTOLEDB1 -Not supported at this time.")
                Case GallanexEnumorators.EntityDataMode.ACTOLEDB2
                    ' ViewName starts as CONTACT and changes only when the inner Select matches.
                    ' EntityName is used as given, so it must already be the underscored view
                    ' name.
                    Dim ViewName As String = "CONTACT"
                    Select Case EntityDataMode
                        Case GallanexEnumorators.ACTParentEntityMode.Company
                            ViewName = "COMPANY"
                        Case GallanexEnumorators.ACTParentEntityMode.Contact
                            ViewName = "CONTACT"
                        Case GallanexEnumorators.ACTParentEntityMode.Group
                            ViewName = "GROUP"
                        Case GallanexEnumorators.ACTParentEntityMode.Opportunity
                            ViewName = "OPPORTUNITY"
                    End Select
                    Where = " (" & EntityName & "." & EntityName & "ID = " & ViewName & "_" & EntityName & "." & EntityName & "ID) " & _
                            "AND (" & ViewName & "_" & EntityName & "." & ViewName & "ID = " & ViewName & "." & ViewName & "ID)"
            End Select
        Catch ex As Exception
            LogError.Write(ex, "GetWhereStringforParent")
        End Try
        Return Where
    End Function

    ''' <summary>
    ''' Returns join conditions for the three custom contact tables. For each contact field stored
    ''' in one of them, it adds a condition equating EntityView's CONTACTID to that table's contact
    ''' key. Each table contributes at most once, in order of first appearance, and the conditions
    ''' are joined with ' AND '. Example: fields in tables 1 and 3 under ACTOLEDB2 with EntityView
    ''' CONTACT give ' CONTACT.[CONTACTID] = CONTACTS_TABLE_1.[CONTACTS TABLE 1 CONTACTID]  AND
    ''' CONTACT.[CONTACTID] = CONTACTS_TABLE_3.[CONTACTS TABLE 3 CONTACTID] '. No matching fields
    ''' give an empty string.
    ''' </summary>
    Public Shared Function GetRelationsFromACTSpillOverTables(ByVal HostFramework As Act.Framework.ActFramework, ByVal ACTDatabasesTypes As ACTData.ACTTableName, ByVal EntityView As String, ByVal EntityDataMode As GallanexEnumorators.EntityDataMode) As String
        Try
            Dim Tables As New ArrayList
            Select Case ACTDatabasesTypes
                Case ACTData.ACTTableName.Contact
                    For Each dbf As Act.Framework.Contacts.ContactFieldDescriptor In HostFramework.Contacts.GetFieldDescriptors
                        If dbf.ACTFieldType = 5 Or dbf.ACTFieldType = 14 Then
                            'don't include for now
                        Else
                            Select Case dbf.TableName
                                Case "TBL_CONTACT"
                                    'don't process
                                Case "VWT_SECONDARY_CONTACT"
                                    'don't include for now
                                Case "VWT_CONTACTACCESS"
                                    'don't include for now
                                Case Else
                                    Select Case EntityDataMode
                                        Case GallanexEnumorators.EntityDataMode.ACTOLEDB1
                                            ' StartsWith matches any table name that begins with
                                            ' the prefix, so a name with extra characters after it
                                            ' still maps to the same numbered table.
                                            If dbf.TableName.StartsWith("CUST_ContactsTable1") = True Then
                                                Dim scItem As String = " " & EntityView & ".[CONTACTID] = VRP_CONTACTS_TABLE_1.[CONTACTS TABLE 1 CONTACTID] "
                                                ' LastIndexOf returns -1 only when this exact
                                                ' condition text is not yet in the list. That keeps
                                                ' one condition per table even when many fields
                                                ' share it.
                                                If Tables.LastIndexOf(scItem) = -1 Then Tables.Add(scItem)
                                            ElseIf dbf.TableName.StartsWith("CUST_ContactsTable2") = True Then
                                                Dim scItem As String = " " & EntityView & ".[CONTACTID] = VRP_CONTACTS_TABLE_2.[CONTACTS TABLE 2 CONTACTID] "
                                                If Tables.LastIndexOf(scItem) = -1 Then Tables.Add(scItem)
                                            ElseIf dbf.TableName.StartsWith("CUST_ContactsTable3") = True Then
                                                Dim scItem As String = " " & EntityView & ".[CONTACTID] = VRP_CONTACTS_TABLE_3.[CONTACTS TABLE 3 CONTACTID] "
                                                If Tables.LastIndexOf(scItem) = -1 Then Tables.Add(scItem)
                                            Else
                                                'don't include for now
                                            End If
                                        Case GallanexEnumorators.EntityDataMode.ACTOLEDB2
                                            If dbf.TableName.StartsWith("CUST_ContactsTable1") = True Then
                                                Dim scItem As String = " " & EntityView & ".[CONTACTID] = CONTACTS_TABLE_1.[CONTACTS TABLE 1 CONTACTID] "
                                                If Tables.LastIndexOf(scItem) = -1 Then Tables.Add(scItem)
                                            ElseIf dbf.TableName.StartsWith("CUST_ContactsTable2") = True Then
                                                Dim scItem As String = " " & EntityView & ".[CONTACTID] = CONTACTS_TABLE_2.[CONTACTS TABLE 2 CONTACTID] "
                                                If Tables.LastIndexOf(scItem) = -1 Then Tables.Add(scItem)
                                            ElseIf dbf.TableName.StartsWith("CUST_ContactsTable3") = True Then
                                                Dim scItem As String = " " & EntityView & ".[CONTACTID] = CONTACTS_TABLE_3.[CONTACTS TABLE 3 CONTACTID] "
                                                If Tables.LastIndexOf(scItem) = -1 Then Tables.Add(scItem)
                                            Else
                                                'don't include for now
                                            End If
                                        ' Modes other than the two listed throw here. The Catch
                                        ' below logs and rethrows, so unlike most helpers in this
                                        ' class, this one does not turn a failure into an empty
                                        ' string.
                                        Case Else
                                            Throw New Exception("GetRelationsFromACTSpillOverTables: EntityDataMode not supported")
                                    End Select
                            End Select
                        End If
                    Next
                Case ACTData.ACTTableName.Company
                    'Relations for custom tables already included in WHERE clause
                Case ACTData.ACTTableName.Group
                    'Relations for custom tables already included in WHERE clause
                Case ACTData.ACTTableName.Opportunity
                    'Relations for custom tables already included in WHERE clause
            End Select
            Dim scTempTable As String = String.Empty
            ' The first entry gets no separator, and each later entry is preceded by ' AND '.
            For i As Integer = 0 To Tables.Count - 1
                scTempTable = scTempTable & _
                IIf(scTempTable = String.Empty, "", " AND ") & Tables(i)
            Next
            Return scTempTable
        Catch ex As Exception
            LogError.Write(ex, "GetRelationsFromACTSpillOverTables")
            Throw ex
        End Try
        Return String.Empty
    End Function

    ''' <summary>
    ''' Companion to GetRelationsFromACTSpillOverTables. It applies the same field and table
    ''' selection but returns the custom contact tables as a comma-separated FROM list, in order of
    ''' first appearance. Any exception is swallowed without logging and gives an empty string.
    ''' </summary>
    Public Shared Function GetTablesFromACTSpillOverTables(ByVal HostFramework As Act.Framework.ActFramework, ByVal ACTDatabasesTypes As ACTData.ACTTableName, ByVal EntityDataMode As GallanexEnumorators.EntityDataMode) As String
        Try
            Dim Tables As New ArrayList
            Select Case ACTDatabasesTypes
                Case ACTData.ACTTableName.Contact
                    For Each dbf As Act.Framework.Contacts.ContactFieldDescriptor In HostFramework.Contacts.GetFieldDescriptors
                        If dbf.ACTFieldType = 5 Or dbf.ACTFieldType = 14 Then
                            'don't include for now
                        Else
                            Select Case dbf.TableName
                                Case "TBL_CONTACT"
                                    'don't process
                                Case "VWT_SECONDARY_CONTACT"
                                    'don't include for now
                                Case "VWT_CONTACTACCESS"
                                    'don't include for now
                                Case Else
                                    Select Case EntityDataMode
                                        Case GallanexEnumorators.EntityDataMode.ACTOLEDB1
                                            If dbf.TableName.StartsWith("CUST_ContactsTable1") = True Then
                                                ' Each table name is added at most once. ACTOLEDB1
                                                ' uses the VRP_-prefixed view names, and ACTOLEDB2
                                                ' uses the plain ones.
                                                If Tables.LastIndexOf("VRP_CONTACTS_TABLE_1") = -1 Then Tables.Add("VRP_CONTACTS_TABLE_1")
                                            ElseIf dbf.TableName.StartsWith("CUST_ContactsTable2") = True Then
                                                If Tables.LastIndexOf("VRP_CONTACTS_TABLE_2") = -1 Then Tables.Add("VRP_CONTACTS_TABLE_2")
                                            ElseIf dbf.TableName.StartsWith("CUST_ContactsTable3") = True Then
                                                If Tables.LastIndexOf("VRP_CONTACTS_TABLE_3") = -1 Then Tables.Add("VRP_CONTACTS_TABLE_3")
                                            Else
                                                'don't include for now
                                            End If
                                        Case GallanexEnumorators.EntityDataMode.ACTOLEDB2
                                            If dbf.TableName.StartsWith("CUST_ContactsTable1") = True Then
                                                If Tables.LastIndexOf("CONTACTS_TABLE_1") = -1 Then Tables.Add("CONTACTS_TABLE_1")
                                            ElseIf dbf.TableName.StartsWith("CUST_ContactsTable2") = True Then
                                                If Tables.LastIndexOf("CONTACTS_TABLE_2") = -1 Then Tables.Add("CONTACTS_TABLE_2")
                                            ElseIf dbf.TableName.StartsWith("CUST_ContactsTable3") = True Then
                                                If Tables.LastIndexOf("CONTACTS_TABLE_3") = -1 Then Tables.Add("CONTACTS_TABLE_3")
                                            Else
                                                'don't include for now
                                            End If
                                        Case Else
                                            Throw New Exception("GetTablesFromACTSpillOverTables: EntityDataMode not supported")
                                    End Select
                            End Select
                        End If
                    Next
                Case ACTData.ACTTableName.Company
                    'Relations for custom tables already included in WHERE clause
                Case ACTData.ACTTableName.Group
                    'Relations for custom tables already included in WHERE clause
                Case ACTData.ACTTableName.Opportunity
                    'Relations for custom tables already included in WHERE clause
            End Select
            Dim Temp As String = String.Empty
            For i As Integer = 0 To Tables.Count - 1
                ' Names are joined with bare commas, with no separator before the first one.
                Temp = Temp & IIf(Temp = String.Empty, "", ",") & Tables(i)
            Next
            Return Temp
        Catch ex As Exception
        End Try
        Return String.Empty
    End Function

    ''' <summary>
    ''' Builds the column list for the custom contact tables, aliasing each field '[CONTACT
    ''' &lt;display name&gt;]'. Before the first field of any table, that table's key is added once
    ''' as [CONTACT1 ContactID]; later tables get no key column. Modes other than ACTOLEDB1 and
    ''' ACTOLEDB2 add nothing. Any exception is swallowed and gives an empty string.
    ''' </summary>
    Public Shared Function GetFieldsFromACTSpillOverTables(ByVal HostFramework As Act.Framework.ActFramework, ByVal ACTDatabasesTypes As ACTData.ACTTableName, ByVal EntityDataMode As GallanexEnumorators.EntityDataMode) As String
        Try
            Dim FieldString As String = String.Empty
            Select Case ACTDatabasesTypes
                Case ACTData.ACTTableName.Contact
                    For Each dbf As Act.Framework.Contacts.ContactFieldDescriptor In HostFramework.Contacts.GetFieldDescriptors
                        If dbf.ACTFieldType = 5 Or dbf.ACTFieldType = 14 Then
                            'don't include for now
                        Else
                            Select Case dbf.TableName
                                Case "TBL_CONTACT"
                                    'don't process
                                Case "VWT_SECONDARY_CONTACT"
                                    'don't include for now
                                Case "VWT_CONTACTACCESS"
                                    'don't include for now
                                Case Else
                                    Select Case EntityDataMode
                                        Case GallanexEnumorators.EntityDataMode.ACTOLEDB1
                                            If dbf.TableName.StartsWith("CUST_ContactsTable1") = True Then
                                                ' The key is added only while the list is still
                                                ' empty, so it comes from whichever table's field
                                                ' appears first. After that FieldString is never
                                                ' empty, so the IIf always inserts a comma.
                                                If FieldString = String.Empty Then FieldString = " VRP_CONTACTS_TABLE_1.[CONTACTS TABLE 1 ContactID] AS [CONTACT1 ContactID]"
                                                FieldString = FieldString & IIf(FieldString = String.Empty, "", ",") & " VRP_CONTACTS_TABLE_1.[CONTACTS TABLE 1 " & dbf.DisplayName & "] AS [CONTACT " & dbf.DisplayName & "]"
                                            ElseIf dbf.TableName.StartsWith("CUST_ContactsTable2") = True Then
                                                If FieldString = String.Empty Then FieldString = " VRP_CONTACTS_TABLE_2.[CONTACTS TABLE 2 ContactID] AS [CONTACT1 ContactID]"
                                                FieldString = FieldString & IIf(FieldString = String.Empty, "", ",") & " VRP_CONTACTS_TABLE_2.[CONTACTS TABLE 2 " & dbf.DisplayName & "] AS [CONTACT " & dbf.DisplayName & "]"
                                            ElseIf dbf.TableName.StartsWith("CUST_ContactsTable3") = True Then
                                                If FieldString = String.Empty Then FieldString = " VRP_CONTACTS_TABLE_3.[CONTACTS TABLE 3 ContactID] AS [CONTACT1 ContactID]"
                                                FieldString = FieldString & IIf(FieldString = String.Empty, "", ",") & " VRP_CONTACTS_TABLE_3.[CONTACTS TABLE 3 " & dbf.DisplayName & "] AS [CONTACT " & dbf.DisplayName & "]"
                                            Else
                                                'don't include for now
                                            End If
                                        Case GallanexEnumorators.EntityDataMode.ACTOLEDB2
                                            If dbf.TableName.StartsWith("CUST_ContactsTable1") = True Then
                                                ' Example: a first field 'Region' in table 1 yields
                                                ' ' CONTACTS_TABLE_1.[CONTACTS TABLE 1 ContactID] AS
                                                ' [CONTACT1 ContactID], CONTACTS_TABLE_1.[CONTACTS
                                                ' TABLE 1 Region] AS [CONTACT Region]'.
                                                If FieldString = String.Empty Then FieldString = " CONTACTS_TABLE_1.[CONTACTS TABLE 1 ContactID] AS [CONTACT1 ContactID]"
                                                FieldString = FieldString & IIf(FieldString = String.Empty, "", ",") & " CONTACTS_TABLE_1.[CONTACTS TABLE 1 " & dbf.DisplayName & "] AS [CONTACT " & dbf.DisplayName & "]"
                                            ElseIf dbf.TableName.StartsWith("CUST_ContactsTable2") = True Then
                                                If FieldString = String.Empty Then FieldString = " CONTACTS_TABLE_2.[CONTACTS TABLE 2 ContactID] AS [CONTACT1 ContactID]"
                                                FieldString = FieldString & IIf(FieldString = String.Empty, "", ",") & " CONTACTS_TABLE_2.[CONTACTS TABLE 2 " & dbf.DisplayName & "] AS [CONTACT " & dbf.DisplayName & "]"
                                            ElseIf dbf.TableName.StartsWith("CUST_ContactsTable3") = True Then
                                                If FieldString = String.Empty Then FieldString = " CONTACTS_TABLE_3.[CONTACTS TABLE 3 ContactID] AS [CONTACT1 ContactID]"
                                                FieldString = FieldString & IIf(FieldString = String.Empty, "", ",") & " CONTACTS_TABLE_3.[CONTACTS TABLE 3 " & dbf.DisplayName & "] AS [CONTACT " & dbf.DisplayName & "]"
                                            Else
                                                'don't include for now
                                            End If
                                    End Select
                            End Select
                        End If
                    Next
                Case ACTData.ACTTableName.Company
                Case ACTData.ACTTableName.Group
                Case ACTData.ACTTableName.Opportunity
            End Select
            Return FieldString
        Catch ex As Exception
        End Try
        Return String.Empty
    End Function

    ''' <summary>
    ''' Returns the first row of the custom view that matches the given parent and child IDs and
    ''' names, or Nothing when no row matches. Every filter is optional: an empty GUID or a Nothing
    ''' name leaves that condition out. With no filters, the first row of the whole view in sOrder
    ''' order comes back. In this method sOrder is the last argument, whereas
    ''' GetRelationEntityDataSet takes it before the IDs.
    ''' </summary>
    Public Shared Function GetRelationEntityDataRow(ByVal HostFramework As Act.Framework.ActFramework, ByVal EntityDataMode As GallanexEnumorators.EntityDataMode, ByVal cEntityManager As Object, ByVal ParentEntityID As System.Guid, ByVal ParentEntityName As String, ByVal ChildEntityID As System.Guid, ByVal ChildEntityName As String, ByVal sOrder As String) As DataRow
        Try
            'VERY VERY IMPORTANT: This comparison is made because the GetFieldValue
            'wrongly returns (Nothing, or System.Guid.Empty) for a child guid
            'of the datatable subentity that is NOT empty.
            Dim RteEntityItem As DataRow
            ' Assigning Nothing to a Guid stores its default value, so the ID checks below treat
            ' such an ID as absent.
            If (ChildEntityID.ToString = "00000000-0000-0000-0000-000000000000") Then
                ChildEntityID = Nothing
            End If
            If (ParentEntityID.ToString = "00000000-0000-0000-0000-000000000000") Then
                ParentEntityID = Nothing
            End If

            Dim ParentEntityMode As GallanexEnumorators.ACTParentEntityMode
            ParentEntityMode = GallanexEnumorators.ACTParentEntityMode.Contact
            ' GetViewNameCustomTable derives the name from the manager alone, so the fixed Contact
            ' mode does not limit which custom entity is read.
            Dim RteViewName As String = GetViewNameCustomTable(cEntityManager, ParentEntityMode, EntityDataMode)
            Dim sSelect As String = String.Empty
            Dim sFrom As String = String.Empty
            Dim sWhere As String = String.Empty

            ' sOrder is appended verbatim after the WHERE clause, so it must include ORDER BY;
            ' Nothing is treated as no ordering.
            If sOrder Is Nothing Then sOrder = String.Empty

            sSelect = "SELECT     " & RteViewName & ".* "
            sFrom = "FROM       " & RteViewName & " "

            'Build Where Clause
            If ParentEntityID <> Nothing Then
                ' GUIDs come from Guid.ToString and need no quote escaping. The names below have
                ' apostrophes doubled so they can sit inside a quoted literal. Each condition
                ' after the first is joined with ' AND '.
                sWhere = sWhere & IIf(sWhere.Length = 0, "", " AND ") & RteViewName & ".[ParentEntityID] = '" & ParentEntityID.ToString & "'"
            End If
            If Not (ParentEntityName Is Nothing) Then
                ' Example: ParentEntityName "Owner's List" becomes [ParentEntityName] = 'Owner''s
                ' List'.
                sWhere = sWhere & IIf(sWhere.Length = 0, "", " AND ") & RteViewName & ".[ParentEntityName] = '" & ParentEntityName.Replace("'", "''") & "'"
            End If
            If ChildEntityID <> Nothing Then
                sWhere = sWhere & IIf(sWhere.Length = 0, "", " AND ") & RteViewName & ".[ChildEntityID] = '" & ChildEntityID.ToString & "'"
            End If
            If Not (ChildEntityName Is Nothing) Then
                sWhere = sWhere & IIf(sWhere.Length = 0, "", " AND ") & RteViewName & ".[ChildEntityName] = '" & ChildEntityName.Replace("'", "''") & "'"
            End If
            ' Example: parent ID p and child name 'Notes' on view Service_Call give "WHERE
            ' Service_Call.[ParentEntityID] = 'p' AND Service_Call.[ChildEntityName] = 'Notes'".
            ' With no filters the clause stays empty.
            If sWhere.Length > 0 Then sWhere = "WHERE  " & sWhere
            'END: Build Where Clause

            Dim dsRteEntityItems As New DataSet
            ' getSQLDataSet puts the rows in a table named EntityItems, read here as Tables(0).
            ' Its errors are logged there and then reach this method's Catch.
            dsRteEntityItems = getSQLDataSet(HostFramework, EntityDataMode, sSelect + " " + sFrom + " " + sWhere + " " + sOrder)
            If Not dsRteEntityItems Is Nothing Then
                If dsRteEntityItems.Tables.Count = 0 Then
                    Return Nothing
                End If
                ' No rows give Nothing. Otherwise only the first row is returned even when several
                ' match, so sOrder decides which one the caller gets.
                If dsRteEntityItems.Tables(0).Rows.Count = 0 Then
                    Return Nothing
                End If
                'There should be only one linked Entity
                RteEntityItem = dsRteEntityItems.Tables(0).Rows(0)
                Return RteEntityItem
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Applies the same optional filters as GetRelationEntityDataRow but returns every matching row
    ''' in a DataSet whose table is named EntityItems. An empty GUID compares equal to Nothing and
    ''' so adds no condition. Here sOrder comes before the IDs in the argument list, unlike the
    ''' single-row method.
    ''' </summary>
    Public Shared Function GetRelationEntityDataSet(ByVal HostFramework As Act.Framework.ActFramework, ByVal EntityDataMode As GallanexEnumorators.EntityDataMode, ByVal cEntityManager As Object, ByVal sOrder As String, ByVal ParentEntityID As System.Guid, ByVal ParentEntityName As String, ByVal ChildEntityID As System.Guid, ByVal ChildEntityName As String) As DataSet
        Try
            Dim dsRteEntityItems As DataSet

            Dim ParentEntityMode As GallanexEnumorators.ACTParentEntityMode
            ParentEntityMode = GallanexEnumorators.ACTParentEntityMode.Contact
            Dim RteViewName As String = GetViewNameCustomTable(cEntityManager, ParentEntityMode, EntityDataMode)
            Dim sSelect As String = String.Empty
            Dim sFrom As String = String.Empty
            Dim sWhere As String = String.Empty

            If sOrder Is Nothing Then sOrder = String.Empty

            sSelect = "SELECT     " & RteViewName & ".* "
            sFrom = "FROM       " & RteViewName & " "

            'Build Where Clause
            If ParentEntityID <> Nothing Then
                sWhere = sWhere & IIf(sWhere.Length = 0, "", " AND ") & RteViewName & ".[ParentEntityID] = '" & ParentEntityID.ToString & "'"
            End If
            If Not (ParentEntityName Is Nothing) Then
                sWhere = sWhere & IIf(sWhere.Length = 0, "", " AND ") & RteViewName & ".[ParentEntityName] = '" & ParentEntityName.Replace("'", "''") & "'"
            End If
            If ChildEntityID <> Nothing Then
                sWhere = sWhere & IIf(sWhere.Length = 0, "", " AND ") & RteViewName & ".[ChildEntityID] = '" & ChildEntityID.ToString & "'"
            End If
            If Not (ChildEntityName Is Nothing) Then
                sWhere = sWhere & IIf(sWhere.Length = 0, "", " AND ") & RteViewName & ".[ChildEntityName] = '" & ChildEntityName.Replace("'", "''") & "'"
            End If
            If sWhere.Length > 0 Then sWhere = "WHERE  " & sWhere
            'END: Build Where Clause
            dsRteEntityItems = New DataSet
            ' The result is whatever getSQLDataSet returns; the empty DataSet created on the line
            ' above is replaced, not filled.
            dsRteEntityItems = getSQLDataSet(HostFramework, EntityDataMode, sSelect + " " + sFrom + " " + sWhere + " " + sOrder)
            Return dsRteEntityItems
        Catch ex As Exception
            Throw ex
        End Try
    End Function

End Class
