' Turns the host framework's field metadata and SQL Server queries into data for Word XML and
' dashboard features. CreateWordXMLPluginSchema flattens every entity's field descriptors into one
' table and saves it as an XML file with an embedded schema. The external dashboard functions open
' their own SqlConnection per call and return a DataTable. The GetDashboardSQLStatement overloads
' build one SELECT string from a caller query or a generated field list. They add a date-range
' condition, a free filter, a record-manager condition and, for ACTIVITY, a not-cleared condition,
' all joined with AND under a single WHERE.
Imports System.CodeDom
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports System.Windows.Forms
Imports Act.Framework
Imports Act.Framework.ComponentModel
Imports Act.Framework.MutableEntities
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities

Partial Public Class SQL

#Region " Create WordXML Plugin Schema "
    ''' <summary>
    ''' Builds an in-memory ACT_COLUMNS table with one row per field of each entity type, then
    ''' writes it to filePath. There is no Return statement, so the caller gets Nothing back and the
    ''' file is the only output. Any failure, including a failed write, is rethrown to the caller.
    ''' </summary>
    Public Shared Function CreateWordXMLPluginSchema(ByVal HostFramework As Act.Framework.ActFramework, ByVal filePath As String)
        Try
            ' Every column is a string. Physical_Column holds the field's Name and Viewname holds
            ' the entity label, so one table can describe fields from several entities side by
            ' side.
            Dim DT As DataTable = New DataTable("ACT_COLUMNS")
            DT.Columns.Add("Physical_Column", System.Type.GetType("System.String"))
            DT.Columns.Add("Viewname", System.Type.GetType("System.String"))
            DT.Columns.Add("Functioncolumn", System.Type.GetType("System.String"))
            DT.Columns.Add("Displayname", System.Type.GetType("System.String"))
            Dim Descriptors() As DBFieldDescriptor
            Descriptors = HostFramework.Contacts.GetFieldDescriptors()
            ' Each For Each names a specific descriptor subclass, so every element returned by
            ' GetFieldDescriptors is cast to it. A descriptor of another type would raise an
            ' InvalidCastException, which the outer Catch rethrows.
            For Each descriptor As Act.Framework.Contacts.ContactFieldDescriptor In Descriptors
                Dim theRow As DataRow = DT.NewRow()
                theRow("Physical_Column") = descriptor.Name
                theRow("Viewname") = "CONTACT"
                theRow("Functioncolumn") = descriptor.Alias
                theRow("Displayname") = descriptor.DisplayName
                DT.Rows.Add(theRow)
            Next
            Dim DF() As DBFieldDescriptor
            DF = HostFramework.Companies.GetFieldDescriptors()
            For Each descriptor As Act.Framework.Companies.CompanyFieldDescriptor In DF
                Dim theRow As DataRow = DT.NewRow()
                theRow("Physical_Column") = descriptor.Name
                theRow("Viewname") = "COMPANY"
                theRow("Functioncolumn") = descriptor.Alias
                theRow("Displayname") = descriptor.DisplayName
                DT.Rows.Add(theRow)
            Next
            Dim DG() As DBFieldDescriptor
            DG = HostFramework.Groups.GetFieldDescriptors()
            For Each descriptor As Act.Framework.Groups.GroupFieldDescriptor In DG
                Dim theRow As DataRow = DT.NewRow()
                theRow("Physical_Column") = descriptor.Name
                theRow("Viewname") = "GROUP"
                theRow("Functioncolumn") = descriptor.Alias
                theRow("Displayname") = descriptor.DisplayName
                DT.Rows.Add(theRow)
            Next
            Dim [DO]() As DBFieldDescriptor
            [DO] = HostFramework.Opportunities.GetFieldDescriptors()
            For Each descriptor As Act.Framework.Opportunities.OpportunityFieldDescriptor In [DO]
                Dim theRow As DataRow = DT.NewRow()
                theRow("Physical_Column") = descriptor.Name
                theRow("Viewname") = "OPPORTUNITY"
                theRow("Functioncolumn") = descriptor.Alias
                theRow("Displayname") = descriptor.DisplayName
                DT.Rows.Add(theRow)
            Next
            Dim DP() As DBFieldDescriptor
            DP = HostFramework.Products.GetFieldDescriptors()
            ' Product rows, and the activity rows below, put DisplayName into Functioncolumn where
            ' the other entities use Alias. Code that reads Functioncolumn gets a display label
            ' for these two views.
            For Each descriptor As Act.Framework.Opportunities.ProductFieldDescriptor In DP
                Dim theRow As DataRow = DT.NewRow()
                theRow("Physical_Column") = descriptor.Name
                theRow("Viewname") = "PRODUCT_SERVICE"
                theRow("Functioncolumn") = descriptor.DisplayName
                theRow("Displayname") = descriptor.DisplayName
                DT.Rows.Add(theRow)
            Next
            Dim DA() As DBFieldDescriptor
            DA = HostFramework.Activities.GetFieldDescriptors()
            For Each descriptor As Act.Framework.Activities.ActivityFieldDescriptor In DA
                Dim theRow As DataRow = DT.NewRow()
                theRow("Physical_Column") = descriptor.Name
                theRow("Viewname") = "ACTIVITY"
                theRow("Functioncolumn") = descriptor.DisplayName
                theRow("Displayname") = descriptor.DisplayName
                DT.Rows.Add(theRow)
            Next

            ' Custom sub-entities are listed after the built-in entities. Each sub-entity's own
            ' Name is used as the Viewname, so their rows are told apart by that name instead of
            ' by a fixed label.
            Dim customSubEntities() As Act.Framework.CustomEntities.CustomEntityDescriptor = HostFramework.CustomEntities.GetCustomSubEntities()
            For Each subEntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor In customSubEntities

                Dim subEntityManager As MutableEntityManager = CustomSubEntity.GetEntityManager(HostFramework, subEntityDescriptor.Name)
                Dim descriptors2() As Act.Framework.ComponentModel.DBFieldDescriptor = subEntityManager.GetFieldDescriptors()
                For Each descriptor2 As Act.Framework.CustomEntities.CustomEntityFieldDescriptor In descriptors2
                    Dim theRow As DataRow = DT.NewRow()
                    theRow("Physical_Column") = descriptor2.Name
                    theRow("Viewname") = subEntityDescriptor.Name
                    theRow("Functioncolumn") = descriptor2.Alias
                    theRow("Displayname") = descriptor2.DisplayName
                    DT.Rows.Add(theRow)
                Next
            Next

            ' WriteSchema embeds the table schema in the XML. A later ReadXml of this file can
            ' then rebuild the four string columns and the ACT_COLUMNS table name without a
            ' separate schema file.
            DT.WriteXml(filePath, System.Data.XmlWriteMode.WriteSchema)

            DT = Nothing
        Catch err As Exception
            Throw err
        End Try
    End Function
#End Region

#Region "Dashboard Section"
    ''' <summary>
    ''' Returns connection.GetSchema(), which is the ADO.NET list of metadata collections for the
    ''' connected server, not the result of a query. A connection or open failure is rethrown by the
    ''' outer Catch.
    ''' </summary>
    Public Shared Function GetDashboardSQLExternalSchemaOnly(ByVal ConnectionString As String, ByVal TableName As String, ByVal SQLString As String) As DataTable
        Try
            Dim retVal As DataTable = Nothing
            Using connection As New SqlConnection(ConnectionString)
                connection.Open()
                ConnectionString = ConnectionString

                Dim command As SqlCommand = connection.CreateCommand()
                command.CommandText = SQLString
                Dim fillAdapter As SqlDataAdapter = New SqlDataAdapter(command)
                Try
                    ' If GetSchema throws, the inner Catch swallows the error and retVal stays
                    ' Nothing, so the caller must handle a Nothing result.
                    retVal = connection.GetSchema()
                Catch ex As Exception
                    Dim exMess As String = ""
                Finally
                    connection.Close()
                End Try
            End Using
            Return retVal
        Catch err As Exception
            Throw err
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Runs SQLString against the given SQL Server connection and fills a DataTable named after
    ''' TableName. Opening the connection can throw to the caller. Errors during Fill are swallowed
    ''' by the inner Catch, so the caller then gets the table with whatever rows were loaded, which
    ''' may be none.
    ''' </summary>
    Public Shared Function GetDashboardSQLExternal(ByVal ConnectionString As String, ByVal TableName As String, ByVal SQLString As String) As DataTable
        Dim resultTable As New DataTable(TableName)
        Try
            Using connection As New SqlConnection(ConnectionString)
                connection.Open()
                ConnectionString = ConnectionString

                Dim command As SqlCommand = connection.CreateCommand()
                command.CommandText = SQLString
                Dim fillAdapter As SqlDataAdapter = New SqlDataAdapter(command)
                Try
                    ' Fill creates the columns from the result set, so the returned table's shape
                    ' follows whatever SQLString selects.
                    fillAdapter.Fill(resultTable)
                Catch ex As Exception
                    Dim exMess As String = ""
                Finally
                    connection.Close()
                End Try
            End Using
        Catch err As Exception
            Throw err
        End Try
        Return resultTable
    End Function
#End Region

#Region " GetSQLStatements "
    Public Shared Function GetComponentSQLStatement(ByVal HostFramework As Act.Framework.ActFramework,
                                  ByVal HostTableName As ACTData.ACTTableName,
                                  ByVal JoinTableName As String,
                                  ByVal CurrentDateRange As String,
                                  ByVal FilterString As String,
                                  ByVal QueryString As String,
                                  ByVal RecordManagers As String,
                                  ByVal DateRangeField As String,
                                  ByVal CurrentDateRangeStart As String,
                                  ByVal CurrentDateRangeEnd As String,
                                  ByVal ShowClearedActivities As Boolean) As String

        ' Always returns an empty string, whatever the arguments.
        Return String.Empty

    End Function

    ''' <summary>
    ''' Builds the statement as select + " " + from + " " + where + " " + OrderByClause, with
    ''' OrderByClause passed through unchanged. An empty return means either the "No Users Selected"
    ''' case or an error that was logged. For example, TableName "ACTIVITY" with no query, a date
    ''' clause D, filter F, "All Users" and ShowClearedActivities False gives "&lt;fields&gt;  FROM
    ''' ACTIVITY  WHERE D AND (F ) AND [ACTIVITY].[CLEARED]='No' AND ... &lt;order&gt;".
    ''' </summary>
    Public Shared Function GetDashboardSQLStatement(ByVal HostFramework As Act.Framework.ActFramework,
                                                    ByVal TableName As String,
                                                    ByVal JoinTableName As String,
                                                    ByVal CurrentDateRange As String,
                                                    ByVal FilterString As String,
                                                    ByVal QueryString As String,
                                                    ByVal OrderByClause As String,
                                                    ByVal RecordManagers As String,
                                                    ByVal DateRangeField As String,
                                                    ByVal CurrentDateRangeStart As String,
                                                    ByVal CurrentDateRangeEnd As String,
                                                    ByVal ShowClearedActivities As Boolean) As String
        Try
            Dim LogMe As New LogFile(True, True, Utilities.Computer.JustFileNameNoExt(System.Reflection.Assembly.GetExecutingAssembly.Location))
            Dim SQLCurrentSelect As String = String.Empty
            Dim SQLCurrentFrom As String = String.Empty
            Dim SQLCurrentWhere As String = String.Empty
            Dim SQLOrderCurrentBy As String = String.Empty

            ' A supplied query replaces both the field list and the FROM part, so it must carry
            ' its own FROM. The SELECT and FROM checks are case-insensitive because of ToUpper,
            ' but they need a trailing space. Any WHERE built below is appended straight after the
            ' query text.
            If Not QueryString Is String.Empty Then
                If Not QueryString.ToUpper.Contains("SELECT ") Then Throw New Exception(" Query string needs to contain the 'SELECT' clause.")
                If Not QueryString.ToUpper.Contains("FROM ") Then Throw New Exception(" Query string needs to contain the 'FROM' clause.")
                SQLCurrentSelect = QueryString
                SQLCurrentFrom = String.Empty
            Else
                ' With no query, the select list comes from GetDashboardSQLFields for this table,
                ' and FROM names TableName directly.
                SQLCurrentSelect = GetDashboardSQLFields(HostFramework, TableName)
                LogMe.Write("GetDashboardSQLStatement.SQLCurrentSelect =" + SQLCurrentSelect)
                SQLCurrentFrom = " FROM " + TableName
                LogMe.Write("GetDashboardSQLStatement.SQLCurrentFrom =" + SQLCurrentFrom)
            End If
            ' The date-range clause is built first and becomes the base of the WHERE. Each later
            ' condition joins with " AND (...)" only when something is already present, so the
            ' finished clause never begins with AND.
            SQLCurrentWhere = GetDateFromRangeString(HostFramework, TableName, CurrentDateRange, DateRangeField, CurrentDateRangeStart, CurrentDateRangeEnd)
            LogMe.Write("GetDashboardSQLStatement.Data.SQL.GetDateRangeWhereString.SQLCurrentWhere =" + SQLCurrentWhere)
            ' FilterString is inserted as raw SQL inside parentheses, so it must be a complete,
            ' valid boolean expression.
            If FilterString <> String.Empty Then
                If SQLCurrentWhere <> String.Empty Then
                    SQLCurrentWhere = SQLCurrentWhere + " AND (" + FilterString + " )"
                Else
                    SQLCurrentWhere = " (" + FilterString + " )"
                End If
                LogMe.Write("GetDashboardSQLStatement.SQLCurrentWhere.FilterString =" + SQLCurrentWhere)

            End If

            ' RecordManagers holds one of two sentinel strings or raw SQL. "No Users Selected"
            ' ends the method with an empty string, so nothing is queried. "All Users" adds no
            ' condition. Any other non-empty value is added as a parenthesised SQL condition.
            If RecordManagers <> String.Empty Then
                Select Case RecordManagers
                    Case "No Users Selected"
                        Return String.Empty
                    Case "All Users"
                    Case Else
                        If SQLCurrentWhere <> String.Empty Then
                            SQLCurrentWhere = SQLCurrentWhere + " AND (" + RecordManagers + " )"
                        Else
                            SQLCurrentWhere = " (" + RecordManagers + " )"
                        End If

                End Select
                LogMe.Write("GetDashboardSQLStatement.SQLCurrentWhere.RecordManagers =" + SQLCurrentWhere)
            End If

            ' For ACTIVITY only, leaving ShowClearedActivities False keeps only rows whose CLEARED
            ' is 'No' and whose CLEARED_DATES is NULL or empty.
            If TableName = "ACTIVITY" Then
                If Not ShowClearedActivities Then
                    If SQLCurrentWhere <> String.Empty Then
                        SQLCurrentWhere = SQLCurrentWhere + " AND [ACTIVITY].[CLEARED]='No' AND  isnull( [ACTIVITY].[CLEARED_DATES] ,'')='' "
                    Else
                        SQLCurrentWhere = " [ACTIVITY].[CLEARED]='No' AND  isnull( [ACTIVITY].[CLEARED_DATES] ,'')='' "
                    End If
                End If
            End If

            ' WHERE is prefixed only once, after all conditions are joined, so an empty clause
            ' adds no keyword.
            If SQLCurrentWhere <> String.Empty Then SQLCurrentWhere = " WHERE " + SQLCurrentWhere

            SQLOrderCurrentBy = OrderByClause
            LogMe.Write("GetDashboardSQLStatement.Return.SQLCurrentSelect =" + SQLCurrentSelect)
            LogMe.Write("GetDashboardSQLStatement.Return.SQLCurrentSelect =" + SQLCurrentFrom)
            LogMe.Write("GetDashboardSQLStatement.Return.SQLCurrentSelect =" + SQLCurrentWhere)
            LogMe.Write("GetDashboardSQLStatement.Return.SQLCurrentSelect =" + SQLOrderCurrentBy)

            ' Parts are joined with single spaces, and some parts already start with a space.
            ' Empty parts still leave their separators, so the text may contain extra spaces,
            ' which SQL ignores.
            Return SQLCurrentSelect + " " + SQLCurrentFrom + " " + SQLCurrentWhere + " " + SQLOrderCurrentBy

        Catch err As Exception
            ' Errors, including the missing SELECT or FROM exceptions above, are logged rather
            ' than rethrown. Execution then falls through to return String.Empty.
            Utilities.LogError.Write(err, "GetSQLStatement")


        End Try

        Return String.Empty


    End Function

    ''' <summary>
    ''' Same assembly of select, from and where as the overload above, but it takes no
    ''' OrderByClause. The statement always ends with an empty ORDER part.
    ''' </summary>
    Public Shared Function GetDashboardSQLStatement(ByVal HostFramework As Act.Framework.ActFramework,
                                                    ByVal TableName As String,
                                                    ByVal JoinTableName As String,
                                                    ByVal CurrentDateRange As String,
                                                    ByVal FilterString As String,
                                                    ByVal QueryString As String,
                                                    ByVal RecordManagers As String,
                                                    ByVal DateRangeField As String,
                                                    ByVal CurrentDateRangeStart As String,
                                                    ByVal CurrentDateRangeEnd As String,
                                                    ByVal ShowClearedActivities As Boolean) As String
        Try
            Dim LogMe As New LogFile(True, True, Utilities.Computer.JustFileNameNoExt(System.Reflection.Assembly.GetExecutingAssembly.Location))
            Dim SQLCurrentSelect As String = String.Empty
            Dim SQLCurrentFrom As String = String.Empty
            Dim SQLCurrentWhere As String = String.Empty
            Dim SQLOrderCurrentBy As String = String.Empty

            ' A supplied query must include its own SELECT and FROM. Any WHERE built below is
            ' appended straight after it.
            If Not QueryString Is String.Empty Then
                If Not QueryString.ToUpper.Contains("SELECT ") Then Throw New Exception(" Query string needs to contain the 'SELECT' clause.")
                If Not QueryString.ToUpper.Contains("FROM ") Then Throw New Exception(" Query string needs to contain the 'FROM' clause.")
                SQLCurrentSelect = QueryString
                SQLCurrentFrom = String.Empty
            Else
                SQLCurrentSelect = GetDashboardSQLFields(HostFramework, TableName)
                LogMe.Write("GetDashboardSQLStatement.SQLCurrentSelect =" + SQLCurrentSelect)
                SQLCurrentFrom = " FROM " + TableName
                LogMe.Write("GetDashboardSQLStatement.SQLCurrentFrom =" + SQLCurrentFrom)


            End If
            ' The date-range clause is the base of the WHERE, and the filter, record-manager and
            ' cleared-activity conditions are joined to it with AND.
            SQLCurrentWhere = GetDateFromRangeString(HostFramework, TableName, CurrentDateRange, DateRangeField, CurrentDateRangeStart, CurrentDateRangeEnd)
            LogMe.Write("GetDashboardSQLStatement.Data.SQL.GetDateRangeWhereString.SQLCurrentWhere =" + SQLCurrentWhere)
            If FilterString <> String.Empty Then
                If SQLCurrentWhere <> String.Empty Then
                    SQLCurrentWhere = SQLCurrentWhere + " AND (" + FilterString + " )"
                Else
                    SQLCurrentWhere = " (" + FilterString + " )"
                End If
                LogMe.Write("GetDashboardSQLStatement.SQLCurrentWhere.FilterString =" + SQLCurrentWhere)

            End If

            ' "No Users Selected" returns an empty string, "All Users" adds nothing, and any other
            ' non-empty value is added as a raw SQL condition.
            If RecordManagers <> String.Empty Then
                Select Case RecordManagers
                    Case "No Users Selected"
                        Return String.Empty
                    Case "All Users"
                    Case Else
                        If SQLCurrentWhere <> String.Empty Then
                            SQLCurrentWhere = SQLCurrentWhere + " AND (" + RecordManagers + " )"
                        Else
                            SQLCurrentWhere = " (" + RecordManagers + " )"
                        End If

                End Select
                LogMe.Write("GetDashboardSQLStatement.SQLCurrentWhere.RecordManagers =" + SQLCurrentWhere)
            End If

            If TableName = "ACTIVITY" Then
                If Not ShowClearedActivities Then
                    If SQLCurrentWhere <> String.Empty Then
                        SQLCurrentWhere = SQLCurrentWhere + " AND [ACTIVITY].[CLEARED]='No' AND  isnull( [ACTIVITY].[CLEARED_DATES] ,'')='' "
                    Else
                        SQLCurrentWhere = " [ACTIVITY].[CLEARED]='No' AND  isnull( [ACTIVITY].[CLEARED_DATES] ,'')='' "
                    End If
                End If
            End If

            If SQLCurrentWhere <> String.Empty Then SQLCurrentWhere = " WHERE " + SQLCurrentWhere

            ' No ordering is applied, so row order is left to the database.
            SQLOrderCurrentBy = ""
            LogMe.Write("GetDashboardSQLStatement.Return.SQLCurrentSelect =" + SQLCurrentSelect)
            LogMe.Write("GetDashboardSQLStatement.Return.SQLCurrentSelect =" + SQLCurrentFrom)
            LogMe.Write("GetDashboardSQLStatement.Return.SQLCurrentSelect =" + SQLCurrentWhere)
            LogMe.Write("GetDashboardSQLStatement.Return.SQLCurrentSelect =" + SQLOrderCurrentBy)

            Return SQLCurrentSelect + " " + SQLCurrentFrom + " " + SQLCurrentWhere + " " + SQLOrderCurrentBy

        Catch err As Exception
            ' Failures are logged, and the method then returns String.Empty, the same value as the
            ' "No Users Selected" case.
            Utilities.LogError.Write(err, "GetSQLStatement")


        End Try

        Return String.Empty


    End Function
#End Region


End Class
