' Builds SQL text for the ACT database and runs it over an OLE DB connection opened from the host
' framework's connection string. The string-part overload of getSQLGuids adds any missing clause
' keywords, joins the parts and passes them to the command-text overload. That overload and
' getSQLGuidsDistinct read the first column of each row into an ArrayList, with an optional row
' cap. GetEntityDataSet builds a SELECT over a custom entity view, with an optional parent
' custom-entity join, optional contact columns and an optional Guid filter, and passes it to
' getSQLDataSet. The For... wrappers only fix the parent entity mode and the Guid, and IsGUID
' checks whether a string parses as a Guid.
#Region " Imports "

Imports Act.Framework.CustomEntities
Imports Act.Framework
Imports System.Data.OleDb
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes.ArrayMethods

#End Region

Partial Public Class SQL

#Region " FindACTGuidsBySQL "

#Region " "
	''' --------------------------------------------------------------------------------
	''' <returns>
	''' A collection of Guids
	''' </returns>
	''' --------------------------------------------------------------------------------
#End Region
	''' <summary>
	''' Adds a missing keyword to each clause, ignoring case, then delegates. For example, a select
	''' of "ContactID" becomes "SELECT ContactID", and a from of "CONTACT" becomes "FROM CONTACT".
	''' An empty where or order part stays empty, so it adds nothing to the command.
	''' </summary>
	Public Shared Function getSQLGuids(ByVal HostFramework As ActFramework, _
		ByVal EntityDataMode As GallanexEnumorators.EntityDataMode, _
		ByVal SelectString As String, ByVal FromString As String, ByVal WhereString As String, _
		ByVal OrderString As String, ByVal MaxCount As Integer) As ArrayList

		If Not SelectString.ToUpper.StartsWith("SELECT ") Then SelectString = "SELECT " & SelectString
		If Not FromString.ToUpper.StartsWith("FROM ") Then FromString = "FROM " & FromString
		If WhereString <> String.Empty Then
			If Not WhereString.ToUpper.StartsWith("WHERE ") Then WhereString = "WHERE " & WhereString
		End If
		If OrderString <> String.Empty Then
			' An order part that already starts with GROUP BY is kept as it is, so callers can
			' pass grouping through this slot. Any other text, such as "Name DESC", becomes "ORDER
			' BY Name DESC".
			If Not OrderString.ToUpper.StartsWith("ORDER BY ") And Not OrderString.ToUpper.StartsWith("GROUP BY ") Then OrderString = "ORDER BY " & OrderString
		End If

		' The parts are joined with single spaces. An empty where or order part only leaves extra
		' spaces, which SQL ignores.
		Return getSQLGuids(HostFramework, EntityDataMode, SelectString & " " & FromString & " " & WhereString & " " & OrderString, MaxCount)

	End Function
#Region " "
	''' --------------------------------------------------------------------------------
	''' <returns>
	''' An ArrayList of Guids
	''' </returns>
	''' <remarks>
	''' Designed to gather a collection of Guids from the custom, contact, group
	''' or activity tables, taking advantage of the speed and efficiency of SQL.
	'''
	''' If passed a -1 for the MaxCount, all items will be returned.
	''' </remarks>
	''' --------------------------------------------------------------------------------
#End Region
	''' <summary>
	''' Runs the given command and returns column 0 of each row, in reader order. A MaxCount of -1
	''' returns every row; any other value stops once that many items have been collected.
	''' </summary>
	Public Shared Function getSQLGuids(ByVal HostFramework As ActFramework, _
		ByVal EntityDataMode As GallanexEnumorators.EntityDataMode, _
		ByVal sSelectCommand As String, ByVal MaxCount As Integer) As ArrayList

		Dim arGuids As New ArrayList
           Dim cnxACTOLEDB As OleDbConnection = Nothing

		Try
               ' Only ACTOLEDB2 opens a real connection, using HostFramework.CurrentACTOLEDB2. The
               ' other listed modes throw before any database work, and the catch block logs and
               ' rethrows them.
               Select Case EntityDataMode
                   Case GallanexEnumorators.EntityDataMode.ACTOLEDB1 '-Not supported anymore
                       Throw New Exception("getSQLGuids: ACTOLEDB1 -Not supported at this time.")
                   Case GallanexEnumorators.EntityDataMode.ACTOLEDB2
                       cnxACTOLEDB = New OleDbConnection(HostFramework.CurrentACTOLEDB2)
                   Case GallanexEnumorators.EntityDataMode.ACTSDK '-Not supported anymore
                       Throw New Exception("getSQLDataSet: ACTSDK -Not supported at this time.")
                   Case GallanexEnumorators.EntityDataMode.SQLDataBase '-Not supported yet
                       Throw New Exception("getSQLDataSet: SQLDataBase - Not supported at this time.")
                   Case GallanexEnumorators.EntityDataMode.WebService '-Not supported yet
                       Throw New Exception("getSQLDataSet: WebService - Not supported at this time.")
               End Select

               cnxACTOLEDB.Open()

               Dim cmdACTOLEDB As New OleDbCommand
               ' String.Format runs with no arguments, so the text still goes through format
               ' parsing. A literal { or } in the SQL must be doubled, or Format throws a
               ' FormatException.
               cmdACTOLEDB.CommandText = String.Format(sSelectCommand)
               cmdACTOLEDB.Connection = cnxACTOLEDB
               ' Each row adds only its first column, as an Object, so the select list must put
               ' the wanted ID column first.
               Dim oleDr As OleDbDataReader = cmdACTOLEDB.ExecuteReader

               ' The cap is tested right after each add, so it only matches when MaxCount is 1 or
               ' more. For example, MaxCount 3 over 10 rows stops after the third row. A MaxCount
               ' of 0, or a negative value other than -1, never equals a count of 1 or more, so
               ' all rows are read.
               If MaxCount = -1 Then
                   While oleDr.Read
                       'get all ID
                       arGuids.Add(oleDr.Item(0))
                   End While
               Else
                   While oleDr.Read
                       'get all ID
                       arGuids.Add(oleDr.Item(0))
                       If arGuids.Count = MaxCount Then
                           Exit While
                       End If
                   End While
               End If
			Return arGuids

		Catch Ex As Exception
			' Logs the error with the method name and HostFramework.CurrentACTOLEDB, then rethrows
			' it, so callers still see the failure.
			LogError.Write(Ex, "getSQLGuids: " & HostFramework.CurrentACTOLEDB)
			Throw Ex
		Finally
			' Finally runs on success and on failure, so the connection opened above is closed in
			' both cases. It also closes the connection after the return value is already built.
			' The Nothing check covers modes that threw before a connection was created.
			If cnxACTOLEDB IsNot Nothing Then
				cnxACTOLEDB.Close()
			End If
		End Try

	End Function
#Region " "
	''' --------------------------------------------------------------------------------
	''' <returns>
	''' An ArrayList of Guids
	''' </returns>
	''' <remarks>
	''' Designed to gather a collection of Guids from the custom, contact, group
	''' or activity tables, taking advantage of the speed and efficiency of SQL.
	'''
	''' If passed a -1 for the MaxCount, all items will be returned.
	''' </remarks>
	''' --------------------------------------------------------------------------------
#End Region
	''' <summary>
	''' Works the same as getSQLGuids, but a value already in the list is skipped. For example, with
	''' rows A, A, B, C and MaxCount 2, A is added, the second A is skipped, and B is added. The
	''' count then reaches 2, so the result is [A, B] and C is never read.
	''' </summary>
	Public Shared Function getSQLGuidsDistinct(ByVal HostFramework As ActFramework, _
		ByVal EntityDataMode As GallanexEnumorators.EntityDataMode, _
		ByVal sSelectCommand As String, ByVal MaxCount As Integer) As ArrayList

		Dim arGuids As New ArrayList
           Dim cnxACTOLEDB As OleDbConnection = Nothing

		Try
               Select Case EntityDataMode
                   Case GallanexEnumorators.EntityDataMode.ACTOLEDB1 '-Not supported anymore
                       Throw New Exception("getSQLGuids: ACTOLEDB1 -Not supported at this time.")
                   Case GallanexEnumorators.EntityDataMode.ACTOLEDB2
                       cnxACTOLEDB = New OleDbConnection(HostFramework.CurrentACTOLEDB2)
                   Case GallanexEnumorators.EntityDataMode.ACTSDK '-Not supported anymore
                       Throw New Exception("getSQLDataSet: ACTSDK -Not supported at this time.")
                   Case GallanexEnumorators.EntityDataMode.SQLDataBase '-Not supported yet
                       Throw New Exception("getSQLDataSet: SQLDataBase - Not supported at this time.")
                   Case GallanexEnumorators.EntityDataMode.WebService '-Not supported yet
                       Throw New Exception("getSQLDataSet: WebService - Not supported at this time.")
               End Select

               cnxACTOLEDB.Open()

               Dim cmdACTOLEDB As New OleDbCommand
               cmdACTOLEDB.CommandText = String.Format(sSelectCommand)
               cmdACTOLEDB.Connection = cnxACTOLEDB
               Dim oleDr As OleDbDataReader = cmdACTOLEDB.ExecuteReader

               If MaxCount = -1 Then
                   While oleDr.Read
                       'get all ID
                       If Not arGuids.Contains(oleDr.Item(0)) Then
                           arGuids.Add(oleDr.Item(0))
                       End If
                   End While
               Else
                   While oleDr.Read
                       'get all ID
                       If Not arGuids.Contains(oleDr.Item(0)) Then
                           arGuids.Add(oleDr.Item(0))
                       End If

                       ' The cap is checked after every row, including skipped repeats, but the
                       ' count only changes when a new value is added.
                       If arGuids.Count = MaxCount Then
                           Exit While
                       End If
                   End While
               End If
			Return arGuids

		Catch Ex As Exception
			LogError.Write(Ex, "getSQLGuids: " & HostFramework.CurrentACTOLEDB)
			Throw Ex
		Finally
			If cnxACTOLEDB IsNot Nothing Then
				cnxACTOLEDB.Close()
			End If
		End Try

	End Function

#End Region

#Region " GetEntityDataSetBy "

	''' --------------------------------------------------------------------------------
	''' <returns>
	''' Returns a DataSet of custom entity items.
	''' </returns>
	''' <remarks>
	'''  EntityDataMode choices are
	'''  ACTOLEDB - Good general purpose, fast, call ConnectToAct() first
	'''  SQLDataBase - Not implemented yet, add ConnectToSql() 
	''' </remarks>
	''' --------------------------------------------------------------------------------
	Public Shared Function GetEntityDataSet( _
	ByVal HostFramework As ActFramework, _
	ByVal EntityDataMode As GallanexEnumorators.EntityDataMode, _
	ByVal EntityManager As Object, _
	ByVal ParentEntityMode As GallanexEnumorators.ACTParentEntityMode, _
	ByVal OrderString As String, _
	ByVal sParentName As String, _
	ByVal WhereString As String, _
	ByVal lSelectACTEntityFields As Boolean, _
	ByVal Guid As System.Guid) As DataSet

		Dim SelectString As String
		Dim FromString As String
		Dim _whereString As String
		Dim OrderByString As String
		Dim ViewName As String
		Dim ParentEntityViewName As String
		Dim ParentEntityTableName As String
		Dim ParentEntityKeyFieldName As String

		Dim ParentEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing
		Dim ParentEntityCustomTableName As String = String.Empty
		Dim ParentLookupKey As String = String.Empty

		Try
               ' Only the two ACTOLEDB modes get past this check, and every other mode throws
               ' before any SQL is built.
               Select Case EntityDataMode
                   Case GallanexEnumorators.EntityDataMode.ACTOLEDB1
                   Case GallanexEnumorators.EntityDataMode.ACTOLEDB2
                   Case Else
                       Throw New Exception("GetEntityDataSet: EntityDataMode not supported")
               End Select

               ' The field list and view name come from helper calls keyed on the entity manager,
               ' the parent entity mode and the data mode. The doubled spaces have no effect on
               ' the SQL.
               SelectString = "SELECT " & " " & (GetFieldsASfromCustomTable(EntityManager, ParentEntityMode, EntityDataMode)) & " "
			FromString = "FROM " & " " & GetViewNameCustomTable(EntityManager, ParentEntityMode, EntityDataMode) & " "
			' Unlike getSQLGuids, WHERE is always prefixed here, so WhereString must hold only the
			' condition. With an empty WhereString this leaves just the bare prefix, which is
			' removed at the end.
			_whereString = "WHERE " & " " & WhereString
			' OrderString is used exactly as given, so the caller must include the ORDER BY
			' keyword.
			OrderByString = OrderString
			ViewName = GetViewNameCustomTable(EntityManager, ParentEntityMode, EntityDataMode)
			ParentEntityViewName = GetViewNameACTEntity(ParentEntityMode, EntityDataMode)
			ParentEntityTableName = GetTableNameACTEntity(ParentEntityMode)
			ParentEntityKeyFieldName = GetKeyFieldNameACTEntity(ParentEntityMode)

			' The parent join is built only when a parent name is given and a manager is found for
			' it. An empty string still triggers a lookup.
			If Not sParentName Is Nothing Then
				ParentEntityManager = Classes.CustomSubEntity.GetEntityManager(HostFramework, sParentName)
				If Not ParentEntityManager Is Nothing Then
					ParentEntityCustomTableName = GetViewNameCustomTable(ParentEntityManager, ParentEntityMode, EntityDataMode)
					ParentLookupKey = GetKeyFieldNameCustomTable(ParentEntityManager)
					SelectString &= ", " & GetFieldsASfromCustomTable(ParentEntityManager, ParentEntityMode, EntityDataMode)
                       ' Replaces FROM with a LEFT OUTER JOIN to a DISTINCT subquery of the
                       ' parent's custom view, aliased by that view's name. This keeps rows that
                       ' have no parent match. ParentEntityID is compared with the parent key
                       ' converted to CHAR(36), the length of a Guid's hyphenated text. For
                       ' example, view X, parent view P and key PID give "FROM X LEFT OUTER JOIN (
                       ' SELECT DISTINCT ... FROM P) as [P] ON X.ParentEntityID =
                       ' CONVERT([CHAR](36),P.PID)".
                       FromString = "FROM " & ViewName & " LEFT OUTER JOIN " & _
                       " ( SELECT DISTINCT " & GetFieldsASfromCustomTableForDistinct(ParentEntityManager, ParentEntityMode, EntityDataMode) & _
                       " FROM " & ParentEntityCustomTableName & _
                       ") as [" & ParentEntityCustomTableName & "]" & _
                       " ON " & ViewName & ".ParentEntityID = CONVERT([CHAR](36)" & _
                       "," & ParentEntityCustomTableName & "." & ParentLookupKey & ") "
                   End If
               End If

               ' Contact columns are added only in CONTACT mode. For every other parent mode,
               ' lSelectACTEntityFields has no effect.
               If ParentEntityMode = GallanexEnumorators.ACTParentEntityMode.CONTACT And lSelectACTEntityFields Then
                   Select Case EntityDataMode
                       Case GallanexEnumorators.EntityDataMode.ACTOLEDB1
                           SelectString = SelectString & ", VRP_CONTACT.*, VRP_CONTACT.[CONTACT CONTACTID] "
                       Case GallanexEnumorators.EntityDataMode.ACTOLEDB2
                           SelectString = SelectString & "," & GetFieldsASfromACTTable(HostFramework, ACTData.ACTTableName.Contact, EntityDataMode)
                       Case Else
                           Throw New Exception("GetEntityDataSet: EntityDataMode not supported")
                   End Select

                   Select Case EntityDataMode
                       Case GallanexEnumorators.EntityDataMode.ACTOLEDB1
                           ' The contact sources are added with commas and no join condition here,
                           ' so any link between them and the custom view must come from
                           ' WhereString.
                           FromString = FromString & ", " & "VRP_CONTACT "
                       Case GallanexEnumorators.EntityDataMode.ACTOLEDB2
                           FromString = FromString & ", " & "CONTACT_" & ViewName & ", " & "CONTACT "
                       Case Else
                           Throw New Exception("GetEntityDataSet: EntityDataMode not supported")
                   End Select
               End If

               ' Comparing to Nothing tests for Guid.Empty, which is what the wrappers without a
               ' Guid pass, so they skip this filter.
               If Not Guid = Nothing Then
				' _whereString always starts with the WHERE prefix here, so only the inner test
				' matters. A bare prefix gets the filter directly; otherwise the filter is added
				' with AND. For example, "A=1" and Guid g give "WHERE  A=1 AND  (X.[XID] = 'g')".
				' The filter column is the view name followed by ID.
				_whereString += IIf(_whereString = String.Empty, " ", IIf(_whereString = "WHERE " & " ", "", " AND ")) & " (" & ViewName & ".[" & ViewName & "ID" & "] = '" & Guid.ToString & "')"
			End If
			' Clearing the bare prefix stops a lone WHERE from reaching the SQL when neither a
			' condition nor a Guid was given.
			If _whereString = "WHERE " & " " Then _whereString = String.Empty
			' The clauses are joined with spaces and run by getSQLDataSet with the same host and
			' data mode.
			Return getSQLDataSet(HostFramework, EntityDataMode, SelectString & " " & FromString & " " & _whereString & " " & OrderByString)

           Catch Ex As Exception
               Throw Ex
           End Try

       End Function
       ''' <summary>
       ''' Each wrapper sets the parent entity mode and reorders the arguments for GetEntityDataSet.
       ''' The Guid passed in is matched against the custom view's own ID column, not a contact
       ''' column.
       ''' </summary>
       Public Shared Function GetEntityDataSetForContactByGuid( _
	ByVal HostFramework As ActFramework, _
	 ByVal EntityDataMode As GallanexEnumorators.EntityDataMode, _
	 ByVal EntityManager As Object, _
	 ByVal Order As String, _
	 ByVal Where As String, _
	 ByVal SelectContactFields As Boolean, _
	 ByVal ParentEntityName As String, _
	 ByVal ContactGuid As System.Guid) As DataSet

           Return GetEntityDataSet(HostFramework, EntityDataMode, EntityManager, GallanexEnumorators.ACTParentEntityMode.CONTACT, Order, ParentEntityName, Where, SelectContactFields, ContactGuid)

       End Function
       Public Shared Function GetEntityDataSetForContacts( _
       ByVal HostFramework As ActFramework, _
	ByVal EntityDataMode As GallanexEnumorators.EntityDataMode, _
	ByVal EntityManager As Object, _
	ByVal Order As String, _
	ByVal Where As String, _
	ByVal SelectContactFields As Boolean, _
	ByVal ParentEntityName As String) As DataSet

           ' Passing Nothing for the Guid gives Guid.Empty, so no ID filter is added and all
           ' matching rows are returned.
           Return GetEntityDataSet(HostFramework, EntityDataMode, EntityManager, GallanexEnumorators.ACTParentEntityMode.CONTACT, Order, ParentEntityName, Where, SelectContactFields, Nothing)

       End Function
       Public Shared Function GetEntityDataSetForCompanyByGuid( _
       ByVal HostFramework As ActFramework, _
	ByVal EntityDataMode As GallanexEnumorators.EntityDataMode, _
	ByVal EntityManager As Object, _
	ByVal Order As String, _
	ByVal Where As String, _
	ByVal SelectCompanyFields As Boolean, _
	ByVal ParentEntityName As String, _
	ByVal CompanyGuid As System.Guid) As DataSet

           ' Same call as the contact form, but with COMPANY as the parent mode, so
           ' SelectCompanyFields never adds columns.
           Return GetEntityDataSet(HostFramework, EntityDataMode, EntityManager, GallanexEnumorators.ACTParentEntityMode.COMPANY, Order, ParentEntityName, Where, SelectCompanyFields, CompanyGuid)

       End Function
       Public Shared Function GetEntityDataSetForCompanies( _
       ByVal HostFramework As ActFramework, _
	ByVal EntityDataMode As GallanexEnumorators.EntityDataMode, _
	ByVal EntityManager As Object, _
	ByVal Order As String, _
	ByVal Where As String, _
	ByVal SelectCompanyFields As Boolean, _
	ByVal ParentEntityName As String) As DataSet

           Return GetEntityDataSet(HostFramework, EntityDataMode, EntityManager, GallanexEnumorators.ACTParentEntityMode.COMPANY, Order, ParentEntityName, Where, SelectCompanyFields, Nothing)

       End Function
       Public Shared Function GetEntityDataSetForGroupByGuid( _
       ByVal HostFramework As ActFramework, _
	ByVal EntityDataMode As GallanexEnumorators.EntityDataMode, _
	ByVal EntityManager As Object, _
	ByVal Order As String, _
	ByVal Where As String, _
	ByVal SelectGroupFields As Boolean, _
	ByVal ParentEntityName As String, _
	ByVal GroupGuid As System.Guid) As DataSet

           ' The GROUP parent mode goes through the same path as COMPANY, and the Guid filters the
           ' custom view's own ID.
           Return GetEntityDataSet(HostFramework, EntityDataMode, EntityManager, GallanexEnumorators.ACTParentEntityMode.GROUP, Order, ParentEntityName, Where, SelectGroupFields, GroupGuid)

       End Function
       Public Shared Function GetEntityDataSetForGroups( _
       ByVal HostFramework As ActFramework, _
	ByVal EntityDataMode As GallanexEnumorators.EntityDataMode, _
	ByVal EntityManager As Object, _
	ByVal Order As String, _
	ByVal Where As String, _
	ByVal SelectGroupFields As Boolean, _
	ByVal ParentEntityName As String) As DataSet

           Return GetEntityDataSet(HostFramework, EntityDataMode, EntityManager, GallanexEnumorators.ACTParentEntityMode.GROUP, Order, ParentEntityName, Where, SelectGroupFields, Nothing)

       End Function
       Public Shared Function GetEntityDataSetForOpportunitiesByGuid( _
       ByVal HostFramework As ActFramework, _
	ByVal EntityDataMode As GallanexEnumorators.EntityDataMode, _
	ByVal EntityManager As Object, _
	ByVal Order As String, _
	ByVal Where As String, _
	ByVal SelectGroupFields As Boolean, _
	ByVal ParentEntityName As String, _
	ByVal OppGuid As System.Guid) As DataSet

           ' The OPPORTUNITY mode adds no parent entity columns, whatever the flag says.
           Return GetEntityDataSet(HostFramework, EntityDataMode, EntityManager, GallanexEnumorators.ACTParentEntityMode.OPPORTUNITY, Order, ParentEntityName, Where, SelectGroupFields, OppGuid)

       End Function
       Public Shared Function GetEntityDataSetForOpportunities( _
       ByVal HostFramework As ActFramework, _
	ByVal EntityDataMode As GallanexEnumorators.EntityDataMode, _
	ByVal EntityManager As Object, _
	ByVal Order As String, _
	ByVal Where As String, _
	ByVal SelectOpportunityFields As Boolean, _
	ByVal ParentEntityName As String) As DataSet

           Return GetEntityDataSet(HostFramework, EntityDataMode, EntityManager, GallanexEnumorators.ACTParentEntityMode.OPPORTUNITY, Order, ParentEntityName, Where, SelectOpportunityFields, Nothing)

       End Function
       ''' <summary>
       ''' Returns True when the string parses as a Guid in any form the Guid constructor accepts,
       ''' such as hyphenated or wrapped in braces. Any exception, including one for a null or
       ''' malformed string, gives False, so "not-a-guid" returns False.
       ''' </summary>
       Public Shared Function IsGUID(ByVal strGuid As String) As Boolean
		Try
			Dim gToTest As New System.Guid
			gToTest = New System.Guid(strGuid)
			Return True
		Catch ex As Exception
			Return False
		End Try
	End Function

#End Region

End Class
