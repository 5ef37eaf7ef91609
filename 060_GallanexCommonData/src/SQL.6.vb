#Region " Imports "

Imports System.Data.SqlClient
Imports Act.Framework
Imports Act.Framework.Bases
Imports Act.Framework.ComponentModel
Imports Act.Framework.Contacts
Imports Act.Framework.Database
Imports Act.Framework.MutableEntities
Imports Act.Framework.OurEntities
Imports Act.Framework.Interfaces

Imports Gallanex.Common.Utilities.GallanexEnumorators.EntityDataMode
Imports Gallanex.Common.Utilities.GallanexEnumorators.ACTParentEntityMode

#End Region

Partial Public Class SQL

    '''--------------------------------------------------------------------------------------------
    ''' <exclude/>
    ''' <summary>   Gets relations from ACT spill over tables. </summary>
    '''
    ''' <param name="HostFramework">        The host framework. </param>
    ''' <param name="ACTDatabasesTypes">    The act databases types. </param>
    ''' <param name="EntityView">           The entity view. </param>
    ''' <param name="EntityDataMode">       The entity data mode. </param>
    '''
    ''' <returns>   The relations from ACT spill over tables. </returns>
    '''--------------------------------------------------------------------------------------------
    Public Shared Function GetRelationsFromACTSpillOverTables(ByVal HostFramework As ActFramework, ByVal ACTDatabasesTypes As Gallanex.Common.Classes.ACTData.ACTTableName, ByVal EntityView As String, ByVal EntityDataMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityDataMode) As String
        Try
            Dim cStringBuilder As New ArrayList
            Select Case ACTDatabasesTypes

                Case Gallanex.Common.Classes.ACTData.ACTTableName.ContactsCore

                    For Each cField As ContactFieldDescriptor In DirectCast(HostFramework.Contacts, MutableEntityManager).GetFieldDescriptors
                        If cField.ACTFieldType = FieldDataType.LongText Or
                            cField.ACTFieldType = FieldDataType.ImageOrOLE Then
                            ' Do nothing
                            Continue For
                        End If
                        Select Case cField.TableName
                            Case "TBL_CONTACT", "VWT_SECONDARY_CONTACT", "VWT_CONTACTACCESS"
                                Continue For
                            Case Else
                                ' Do nothing
                        End Select
                        Select Case EntityDataMode
                            Case Gallanex.Common.Utilities.GallanexEnumorators.EntityDataMode.Act
                                If cField.TableName.StartsWith("CUST_ContactsTable1") Then
                                    Dim str1 As String = " " & EntityView & ".[CONTACTID] = VRP_CONTACTS_TABLE_1.[CONTACTS TABLE 1 CONTACTID] "
                                    If cStringBuilder.LastIndexOf(str1) = -1 Then
                                        cStringBuilder.Add(str1)
                                    End If

                                ElseIf cField.TableName.StartsWith("CUST_ContactsTable2") Then
                                    Dim str2 As String = " " & EntityView & ".[CONTACTID] = VRP_CONTACTS_TABLE_2.[CONTACTS TABLE 2 CONTACTID] "
                                    If cStringBuilder.LastIndexOf(str2) = -1 Then
                                        cStringBuilder.Add(str2)
                                    End If

                                ElseIf cField.TableName.StartsWith("CUST_ContactsTable3") Then
                                    Dim str3 As String = " " & EntityView & ".[CONTACTID] = VRP_CONTACTS_TABLE_3.[CONTACTS TABLE 3 CONTACTID] "
                                    If cStringBuilder.LastIndexOf(str3) = -1 Then
                                        cStringBuilder.Add(str3)
                                    End If

                                Else
                                    ' Do nothing
                                End If

                            Case Gallanex.Common.Utilities.GallanexEnumorators.EntityDataMode.Sql
                                If cField.TableName.StartsWith("CUST_ContactsTable1") Then
                                    Dim str1 As String = " " & EntityView & ".[CONTACTID] = CONTACTS_TABLE_1.[CONTACTS TABLE 1 CONTACTID] "
                                    If cStringBuilder.LastIndexOf(str1) = -1 Then
                                        cStringBuilder.Add(str1)
                                    End If

                                ElseIf cField.TableName.StartsWith("CUST_ContactsTable2") Then
                                    Dim str2 As String = " " & EntityView & ".[CONTACTID] = CONTACTS_TABLE_2.[CONTACTS TABLE 2 CONTACTID] "
                                    If cStringBuilder.LastIndexOf(str2) = -1 Then
                                        cStringBuilder.Add(str2)
                                    End If

                                ElseIf cField.TableName.StartsWith("CUST_ContactsTable3") Then
                                    Dim str3 As String = " " & EntityView & ".[CONTACTID] = CONTACTS_TABLE_3.[CONTACTS TABLE 3 CONTACTID] "
                                    If cStringBuilder.LastIndexOf(str3) = -1 Then
                                        cStringBuilder.Add(str3)
                                    End If

                                Else
                                    ' Do nothing
                                End If

                            Case Else
                                Throw New Exception("GetRelationsFromACTSpillOverTables: EntityDataMode not supported")
                        End Select
                    Next

                Case Gallanex.Common.Classes.ACTData.ACTTableName.CompaniesCore
                    ' Do nothing

                Case Gallanex.Common.Classes.ACTData.ACTTableName.ActivitiesCore
                    ' Do nothing

            End Select

            Dim cRelations As String = String.Empty
            For index As Integer = 0 To cStringBuilder.Count - 1
                cRelations += IIf(cRelations = String.Empty, "", " AND ") & cStringBuilder(index)
            Next

            GetRelationsFromACTSpillOverTables = cRelations

        Catch ex As Exception

            Gallanex.Common.Utilities.LogError.Write(ex, "GetRelationsFromACTSpillOverTables")
            Throw ex

        End Try
    End Function

    '''--------------------------------------------------------------------------------------------
    ''' <exclude/>
    ''' <summary>   Gets tables from ACT spill over tables. </summary>
    '''
    ''' <param name="HostFramework">        The host framework. </param>
    ''' <param name="ACTDatabasesTypes">    The act databases types. </param>
    ''' <param name="EntityDataMode">       The entity data mode. </param>
    '''
    ''' <returns>   The tables from ACT spill over tables. </returns>
    '''--------------------------------------------------------------------------------------------
    Public Shared Function GetTablesFromACTSpillOverTables(ByVal HostFramework As ActFramework, _
                                                           ByVal ACTDatabasesTypes As Gallanex.Common.Classes.ACTData.ACTTableName, _
                                                           ByVal EntityDataMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityDataMode) As String
        Try
            Dim cStringBuilder As New ArrayList
            Select Case ACTDatabasesTypes

                Case Gallanex.Common.Classes.ACTData.ACTTableName.ContactsCore

                    For Each cField As ContactFieldDescriptor In DirectCast(HostFramework.Contacts, MutableEntityManager).GetFieldDescriptors
                        If cField.ACTFieldType = FieldDataType.LongText Or
                            cField.ACTFieldType = FieldDataType.ImageOrOLE Then
                            ' Do nothing
                            Continue For
                        End If
                        Select Case cField.TableName
                            Case "TBL_CONTACT", "VWT_SECONDARY_CONTACT", "VWT_CONTACTACCESS"
                                Continue For
                            Case Else
                                ' Do nothing
                        End Select
                        Select Case EntityDataMode
                            Case Gallanex.Common.Utilities.GallanexEnumorators.EntityDataMode.Act
                                If cField.TableName.StartsWith("CUST_ContactsTable1") Then
                                    If cStringBuilder.LastIndexOf("VRP_CONTACTS_TABLE_1") = -1 Then
                                        cStringBuilder.Add("VRP_CONTACTS_TABLE_1")
                                    End If

                                ElseIf cField.TableName.StartsWith("CUST_ContactsTable2") Then
                                    If cStringBuilder.LastIndexOf("VRP_CONTACTS_TABLE_2") = -1 Then
                                        cStringBuilder.Add("VRP_CONTACTS_TABLE_2")
                                    End If

                                ElseIf cField.TableName.StartsWith("CUST_ContactsTable3") Then
                                    If cStringBuilder.LastIndexOf("VRP_CONTACTS_TABLE_3") = -1 Then
                                        cStringBuilder.Add("VRP_CONTACTS_TABLE_3")
                                    End If

                                Else
                                    ' Do nothing
                                End If

                            Case Gallanex.Common.Utilities.GallanexEnumorators.EntityDataMode.Sql
                                If cField.TableName.StartsWith("CUST_ContactsTable1") Then
                                    If cStringBuilder.LastIndexOf("CONTACTS_TABLE_1") = -1 Then
                                        cStringBuilder.Add("CONTACTS_TABLE_1")
                                    End If

                                ElseIf cField.TableName.StartsWith("CUST_ContactsTable2") Then
                                    If cStringBuilder.LastIndexOf("CONTACTS_TABLE_2") = -1 Then
                                        cStringBuilder.Add("CONTACTS_TABLE_2")
                                    End If

                                ElseIf cField.TableName.StartsWith("CUST_ContactsTable3") Then
                                    If cStringBuilder.LastIndexOf("CONTACTS_TABLE_3") = -1 Then
                                        cStringBuilder.Add("CONTACTS_TABLE_3")
                                    End If

                                Else
                                    ' Do nothing
                                End If

                            Case Else
                                Throw New Exception("GetTablesFromACTSpillOverTables: EntityDataMode not supported")
                        End Select
                    Next

                Case Gallanex.Common.Classes.ACTData.ACTTableName.CompaniesCore
                    ' Do nothing

                Case Gallanex.Common.Classes.ACTData.ACTTableName.ActivitiesCore
                    ' Do nothing

            End Select

            Dim cTables As String = String.Empty
            For index As Integer = 0 To cStringBuilder.Count - 1
                cTables += IIf(cTables = String.Empty, "", ",") & cStringBuilder(index)
            Next
            GetTablesFromACTSpillOverTables = cTables

        Catch ex As Exception

            GetTablesFromACTSpillOverTables = String.Empty

        End Try
    End Function

    '''--------------------------------------------------------------------------------------------
    ''' <exclude/>
    ''' <summary>   Gets the fields from ACT spill over tables. </summary>
    '''
    ''' <param name="HostFramework">        The host framework. </param>
    ''' <param name="ACTDatabasesTypes">    The act databases types. </param>
    ''' <param name="EntityDataMode">       The entity data mode. </param>
    '''
    ''' <returns>   The fields from ACT spill over tables. </returns>
    '''--------------------------------------------------------------------------------------------
    Public Shared Function GetFieldsFromACTSpillOverTables(ByVal HostFramework As ActFramework, _
                                                             ByVal ACTDatabasesTypes As Gallanex.Common.Classes.ACTData.ACTTableName, _
                                                             ByVal EntityDataMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityDataMode) As String
        Try
            Dim cFields As String = String.Empty
            Select Case ACTDatabasesTypes

                Case Gallanex.Common.Classes.ACTData.ACTTableName.ContactsCore

                    For Each cField As ContactFieldDescriptor In DirectCast(HostFramework.Contacts, MutableEntityManager).GetFieldDescriptors
                        If cField.ACTFieldType = FieldDataType.LongText Or
                            cField.ACTFieldType = FieldDataType.ImageOrOLE Then
                            ' Do nothing
                            Continue For
                        End If
                        Select Case cField.TableName
                            Case "TBL_CONTACT", "VWT_SECONDARY_CONTACT", "VWT_CONTACTACCESS"
                                Continue For
                            Case Else
                                ' Do nothing
                        End Select
                        Select Case EntityDataMode
                            Case Gallanex.Common.Utilities.GallanexEnumorators.EntityDataMode.Act
                                If cField.TableName.StartsWith("CUST_ContactsTable1") Then
                                    If cFields = String.Empty Then
                                        cFields = " VRP_CONTACTS_TABLE_1.[CONTACTS TABLE 1 ContactID] AS [CONTACT1 ContactID]"
                                    End If
                                    cFields += IIf(cFields = String.Empty, "", ",") & " VRP_CONTACTS_TABLE_1.[CONTACTS TABLE 1 " & cField.DisplayName & "] AS [CONTACT " & cField.DisplayName & "]"


                                ElseIf cField.TableName.StartsWith("CUST_ContactsTable2") Then
                                    If cFields = String.Empty Then
                                        cFields = " VRP_CONTACTS_TABLE_2.[CONTACTS TABLE 2 ContactID] AS [CONTACT1 ContactID]"
                                    End If
                                    cFields += IIf(cFields = String.Empty, "", ",") & " VRP_CONTACTS_TABLE_2.[CONTACTS TABLE 2 " & cField.DisplayName & "] AS [CONTACT " & cField.DisplayName & "]"


                                ElseIf cField.TableName.StartsWith("CUST_ContactsTable3") Then
                                    If cFields = String.Empty Then
                                        cFields = " VRP_CONTACTS_TABLE_3.[CONTACTS TABLE 3 ContactID] AS [CONTACT1 ContactID]"
                                    End If
                                    cFields += IIf(cFields = String.Empty, "", ",") & " VRP_CONTACTS_TABLE_3.[CONTACTS TABLE 3 " & cField.DisplayName & "] AS [CONTACT " & cField.DisplayName & "]"


                                Else
                                    ' Do nothing
                                End If

                            Case Gallanex.Common.Utilities.GallanexEnumorators.EntityDataMode.Sql
                                If cField.TableName.StartsWith("CUST_ContactsTable1") Then
                                    If cFields = String.Empty Then
                                        cFields = " CONTACTS_TABLE_1.[CONTACTS TABLE 1 ContactID] AS [CONTACT1 ContactID]"
                                    End If
                                    cFields += IIf(cFields = String.Empty, "", ",") & " CONTACTS_TABLE_1.[CONTACTS TABLE 1 " & cField.DisplayName & "] AS [CONTACT " & cField.DisplayName & "]"


                                ElseIf cField.TableName.StartsWith("CUST_ContactsTable2") Then
                                    If cFields = String.Empty Then
                                        cFields = " CONTACTS_TABLE_2.[CONTACTS TABLE 2 ContactID] AS [CONTACT1 ContactID]"
                                    End If
                                    cFields += IIf(cFields = String.Empty, "", ",") & " CONTACTS_TABLE_2.[CONTACTS TABLE 2 " & cField.DisplayName & "] AS [CONTACT " & cField.DisplayName & "]"


                                ElseIf cField.TableName.StartsWith("CUST_ContactsTable3") Then
                                    If cFields = String.Empty Then
                                        cFields = " CONTACTS_TABLE_3.[CONTACTS TABLE 3 ContactID] AS [CONTACT1 ContactID]"
                                    End If
                                    cFields += IIf(cFields = String.Empty, "", ",") & " CONTACTS_TABLE_3.[CONTACTS TABLE 3 " & cField.DisplayName & "] AS [CONTACT " & cField.DisplayName & "]"


                                Else
                                    ' Do nothing
                                End If
                        End Select
                    Next

                Case Gallanex.Common.Classes.ACTData.ACTTableName.CompaniesCore
                    ' Do nothing

                Case Gallanex.Common.Classes.ACTData.ACTTableName.ActivitiesCore
                    ' Do nothing

            End Select

                GetFieldsFromACTSpillOverTables = cFields

        Catch ex As Exception

            GetFieldsFromACTSpillOverTables = String.Empty

        End Try
    End Function

    '''--------------------------------------------------------------------------------------------
    ''' <exclude/>
    ''' <summary>
    ''' This function checks on the existance of a value in the database before it finally returns
    ''' a data row for the user which can be used to further manipulate data.
    '''
    ''' Example:
    ''' We have created a TABLE in the database for a hardware application. The user enters different
    ''' types of CPU's and for each different CPU the user provides with a lot of information which
    ''' is being stored in our 'CPU table'. Tomorrow the user will need access to the information he
    ''' had entered. In order for the information to be available we need this function which will
    ''' return the complete DataRow which contains all the information for the CPU value inserted.
    ''' In the end of the day the user will see all his data in the XtraGrid.
    ''' </summary>
    '''
    ''' <param name="HostFramework">    <see cref="Act.Framework.ActFramework">ActFramework</see>
    '''                                 object </param>
    ''' <param name="EntityDataMode">       The entity data mode. </param>
    ''' <param name="cEntityManager">   The c entity manager. </param>
    ''' <param name="ParentEntityID">   Unique identifier of the parent entity. </param>
    ''' <param name="ParentEntityName"> Name of the parent entity. </param>
    ''' <param name="ChildEntityID">    Unique identifier of the child entity. </param>
    ''' <param name="ChildEntityName">  Name of the child entity. </param>
    ''' <param name="sOrder">           information to be displayed inside a XTRA Grid. </param>
    '''
    ''' <returns>   The relation entity data row. </returns>
    '''--------------------------------------------------------------------------------------------
    Public Shared Function GetRelationEntityDataRow(ByVal HostFramework As ActFramework, ByVal EntityDataMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityDataMode, ByVal cEntityManager As Object, ByVal ParentEntityID As Guid, ByVal ParentEntityName As String, ByVal ChildEntityID As Guid, ByVal ChildEntityName As String, ByVal sOrder As String) As DataRow
        Try
            If ChildEntityID.ToString = "00000000-0000-0000-0000-000000000000" Then ChildEntityID = Nothing
            If ParentEntityID.ToString = "00000000-0000-0000-0000-000000000000" Then ParentEntityID = Nothing

            Dim cParentEntityMode As Gallanex.Common.Utilities.GallanexEnumorators.ACTParentEntityMode = Custom

            Dim cViewName As String = GetViewNameCustomTable(cEntityManager, cParentEntityMode, EntityDataMode)
            Dim SQLselect As String = String.Empty
            Dim SQLfrom As String = String.Empty
            Dim SQLwhere As String = String.Empty

            If sOrder Is Nothing Then sOrder = String.Empty

            SQLselect = "SELECT     " & cViewName & ".* "
            SQLfrom = "FROM       " & cViewName & " "
            If Not ParentEntityID = Nothing Then SQLwhere += IIf(SQLwhere.Length = 0, "", " AND ") & cViewName & ".[ParentEntityID] = '" & ParentEntityID.ToString & "'"
            If Not ParentEntityName Is Nothing Then SQLwhere += IIf(SQLwhere.Length = 0, "", " AND ") & cViewName & ".[ParentEntityName] = '" & ParentEntityName.Replace("'", "''") & "'"
            If Not ChildEntityID = Nothing Then SQLwhere += IIf(SQLwhere.Length = 0, "", " AND ") & cViewName & ".[ChildEntityID] = '" & ChildEntityID.ToString & "'"
            If Not ChildEntityName Is Nothing Then SQLwhere += IIf(SQLwhere.Length = 0, "", " AND ") & cViewName & ".[ChildEntityName] = '" & ChildEntityName.Replace("'", "''") & "'"
            If SQLwhere.Length > 0 Then SQLwhere = "WHERE  " & SQLwhere

            Dim cSQLDataSet As New DataSet
            cSQLDataSet = SQL.getSQLDataSet(HostFramework, EntityDataMode, SQLselect & " " & SQLfrom & " " & SQLwhere & " " & sOrder)
            If Not cSQLDataSet Is Nothing Then
                If cSQLDataSet.Tables.Count = 0 Then Return Nothing
                If cSQLDataSet.Tables(0).Rows.Count = 0 Then Return Nothing
                Return cSQLDataSet.Tables(0).Rows(0)
            Else
                Return Nothing
            End If


        Catch ex As Exception
            Throw ex
        End Try
    End Function
    '''--------------------------------------------------------------------------------------------
    ''' <exclude/>
    ''' <summary>
    ''' This function does essentialy the same thing as the above.
    ''' This function provides the XtraGrid with a DataSet (A DataSet is a collection of DataTables).
    ''' The DataSet depends on the query the developer selects.
    ''' So the XTraGrid can recieve One or more DataTables which can be displayed in different Tabs or Combos.
    ''' </summary>
    '''
    ''' <param name="HostFramework">    <see cref="Act.Framework.ActFramework">ActFramework</see>
    '''                                 object </param>
    ''' <param name="EntityDataMode">       The entity data mode. </param>
    ''' <param name="cEntityManager">   The c entity manager. </param>
    ''' <param name="sOrder">           The order. </param>
    ''' <param name="ParentEntityID">   Unique identifier of the parent entity. </param>
    ''' <param name="ParentEntityName"> Name of the parent entity. </param>
    ''' <param name="ChildEntityID">    Unique identifier of the child entity. </param>
    ''' <param name="ChildEntityName">  Name of the child entity. </param>
    '''
    ''' <returns>   The relation entity data set. </returns>
    '''--------------------------------------------------------------------------------------------
    Public Shared Function GetRelationEntityDataSet(ByVal HostFramework As ActFramework, _
                                                    ByVal EntityDataMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityDataMode, _
                                                    ByVal cEntityManager As Object, _
                                                    ByVal sOrder As String, _
                                                    ByVal ParentEntityID As Guid, _
                                                    ByVal ParentEntityName As String, _
                                                    ByVal ChildEntityID As Guid, _
                                                    ByVal ChildEntityName As String) As DataSet
        Try
            Dim cParentEntityMode As Gallanex.Common.Utilities.GallanexEnumorators.ACTParentEntityMode = Custom

            Dim cViewName As String = GetViewNameCustomTable(cEntityManager, cParentEntityMode, EntityDataMode)
            Dim SQLselect As String = String.Empty
            Dim SQLfrom As String = String.Empty
            Dim SQLwhere As String = String.Empty

            If sOrder Is Nothing Then sOrder = String.Empty

            SQLselect = "SELECT     " & cViewName & ".* "
            SQLfrom = "FROM       " & cViewName & " "
            If Not ParentEntityID = Nothing Then SQLwhere += IIf(SQLwhere.Length = 0, "", " AND ") & cViewName & ".[ParentEntityID] = '" & ParentEntityID.ToString & "'"
            If Not ParentEntityName Is Nothing Then SQLwhere += IIf(SQLwhere.Length = 0, "", " AND ") & cViewName & ".[ParentEntityName] = '" & ParentEntityName.Replace("'", "''") & "'"
            If Not ChildEntityID = Nothing Then SQLwhere += IIf(SQLwhere.Length = 0, "", " AND ") & cViewName & ".[ChildEntityID] = '" & ChildEntityID.ToString & "'"
            If Not ChildEntityName Is Nothing Then SQLwhere += IIf(SQLwhere.Length = 0, "", " AND ") & cViewName & ".[ChildEntityName] = '" & ChildEntityName.Replace("'", "''") & "'"
            If SQLwhere.Length > 0 Then SQLwhere = "WHERE  " & SQLwhere

            Dim cSQLDataSet As New DataSet
            cSQLDataSet = SQL.getSQLDataSet(HostFramework, EntityDataMode, SQLselect & " " & SQLfrom & " " & SQLwhere & " " & sOrder)
            Return cSQLDataSet

        Catch ex As Exception
            Throw ex
        End Try
    End Function

End Class
