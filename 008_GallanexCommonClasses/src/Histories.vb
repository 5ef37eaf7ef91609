' Provides shared helpers around ACT! history records: reading a history's linked contacts,
' groups, companies and opportunities, loading a history by its GUID, finding field descriptors,
' building merge-field lists and adding history columns to a Janus GridEX grid. Loading by GUID
' first queries the CONTACT_HISTORY, COMPANY_HISTORY, GROUP_HISTORY and OPPORTUNITY_HISTORY link
' tables through the shared SQL helper, then walks the linked entity's histories in the framework
' to get a live History object. Field lookups all scan HostFramework.Histories.GetFieldDescriptors
' and compare names case-insensitively. GetHistoryFieldDescriptorByANY accepts the fixed column
' keys that AddColumnsForDefaultLayout creates, so a grid column name can be turned back into a
' descriptor.
Imports Act.Framework
Imports Act.Framework.Database
Imports Act.Framework.Contacts
Imports Act.Framework.Groups
Imports Act.Framework.Companies
Imports Act.Framework.Opportunities
Imports Act.Framework.Histories
Imports System
Imports System.ComponentModel
Imports System.Collections
Imports System.Data

Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.Data
Imports Act.UI
Imports System.Drawing
Imports Gallanex.Common.GridEx.GridExFunctions

''' <summary>
''' Holds only Shared members and no fields, so nothing is kept between calls and callers never
''' create an instance.
''' </summary>
Public Class Histories

#Region "Section 1:  HISTORY FactGet Functions"                                                                                   '=====================================================================================================================
#Region "AP 01 Get collectiones Function(s)"                                                                 '=====================================================================================================================


    ''' <summary>
    ''' Returns the collection of Contacts for the given History
    ''' </summary>
    ''' <param name="HostFramework">The Host framefork instance to use</param>
    ''' <returns>Collection of Contacts for this History</returns>
    ''' <remarks></remarks>
    Public Shared Function GetContacts(ByVal HostFramework As ActFramework, ByVal History As Act.Framework.Histories.History, ByVal lReverseLookup As Boolean) As ContactList
        Try
            ' The list is read directly from the History object's ContactList property; if History
            ' is Nothing, the member access raises a NullReferenceException, which the Catch
            ' rethrows to the caller.
            Return History.ContactList

        Catch ex As Exception
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' Returns the collection of Groups for the given History
    ''' </summary>
    ''' <param name="HostFramework">The Host framefork instance to use</param>
    ''' <returns>Collection of Groups for this History</returns>
    ''' <remarks></remarks>
    Public Shared Function GetGroups(ByVal HostFramework As ActFramework, ByVal History As Act.Framework.Histories.History, ByVal lReverseLookup As Boolean) As GroupList
        Try
            ' Same pattern as GetContacts: reads the History object's GroupList property and
            ' passes any exception, including a Nothing History, back to the caller.
            Return History.GroupList

        Catch ex As Exception
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' Returns the collection of Companies for the given History
    ''' </summary>
    ''' <param name="HostFramework">The Host framefork instance to use</param>
    ''' <returns>Collection of Companies for this History</returns>
    ''' <remarks></remarks>
    Public Shared Function GetCompanies(ByVal HostFramework As ActFramework, ByVal History As Act.Framework.Histories.History, ByVal lReverseLookup As Boolean) As CompanyList
        Try
            ' Reads the History object's CompanyList property; errors surface to the caller just
            ' as in the other list getters.
            Return History.CompanyList

        Catch ex As Exception
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' Returns the collection of Opportunities for the given History
    ''' </summary>
    ''' <param name="HostFramework">The Host framefork instance to use</param>
    ''' <returns>Collection of Opportunities for this History</returns>
    ''' <remarks></remarks>
    Public Shared Function GetOpportunities(ByVal HostFramework As ActFramework, ByVal History As Act.Framework.Histories.History, ByVal lReverseLookup As Boolean) As OpportunityList
        Try
            ' Reads the History object's OpportunityList property; a Nothing History causes an
            ' exception that is rethrown.
            Return History.OpportunityList

        Catch ex As Exception
            Throw ex
        End Try
    End Function


#End Region


#Region "AP 02 Get Object Function(s)"                                                                 '=====================================================================================================================
    ''' <summary>
    ''' This function will return the HISTORY DATAROW for the supplied History GUID.
    ''' </summary>
    ''' <param name="HostFramework"></param>
    ''' <param name="HistoryGuid"></param>
    ''' <returns>DataRow</returns>
    ''' <remarks></remarks>
    Public Shared Function GetHistoryByGuidDataRow(ByVal HostFramework As ActFramework, ByVal HistoryGuid As Guid) As DataRow
        Try

            Dim sSQL As String = String.Empty
            Dim dsReturn As DataSet

            ' Selects every column of the HISTORY row whose HISTORYID matches; the GUID's ToString
            ' form is placed inside quotes as a string literal in the WHERE clause.
            sSQL = "SELECT      HISTORY.*  FROM       HISTORY WHERE      (HISTORYID = '" & HistoryGuid.ToString & "')"
            dsReturn = Gallanex.Common.Data.SQL.getSQLDataSet(HostFramework, EntityDataMode.DataSource, sSQL)


            ' Both checks let a result with no table, or a table with no rows, come back as
            ' Nothing instead of raising an index error; when there are several rows, only the
            ' first is returned.
            If dsReturn.Tables.Count > 0 Then
                If dsReturn.Tables(0).Rows.Count > 0 Then
                    Return dsReturn.Tables(0).Rows(0)
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' This function will return the HISTORY Object for the supplied History GUID.
    ''' </summary>
    ''' <param name="HostFramework"></param>
    ''' <param name="HistoryGuid"></param>
    ''' <returns>Act.Framework.Histories.History</returns>
    ''' <remarks></remarks>
    Public Shared Function GetHistoryByGuid(ByVal HostFramework As ActFramework, ByVal HistoryGuid As Guid) As Act.Framework.Histories.History
        Try

            Dim dtReturn As DataTable
            Dim sSQL As String
            Dim Contact As Act.Framework.Contacts.Contact
            Dim ContactHistory As Act.Framework.Histories.History
            Dim Company As Act.Framework.Companies.Company
            Dim CompanyHistory As Act.Framework.Histories.History
            Dim Group As Act.Framework.Groups.Group
            Dim GroupHistory As Act.Framework.Histories.History
            Dim Opportunity As Act.Framework.Opportunities.Opportunity
            Dim OpportunityHistory As Act.Framework.Histories.History

            dtReturn = New DataTable

            ' The lookup tries the contact, company, group and opportunity link tables in that
            ' order and returns as soon as one linked entity yields a history whose ID matches, so
            ' the first link type that succeeds decides the result.
            sSQL = "SELECT        CONTACT_HISTORY.CONTACTID " & _
                        "FROM           CONTACT_HISTORY " & _
                        "WHERE        (CONTACT_HISTORY.HISTORYID = '" & HistoryGuid.ToString & "')"

            dtReturn = Gallanex.Common.Data.SQL.getSQLDataTable(HostFramework, EntityDataMode.DataSource, sSQL, "History")
            ' Only the first link row is used; when a history is linked to several contacts, the
            ' rest are never examined.
            If dtReturn.Rows.Count > 0 Then
                Contact = Nothing

                Contact = Contacts.GetContactByGuid(HostFramework, New Guid(dtReturn.Rows(0).Item("CONTACTID").ToString))

                If Contact IsNot Nothing Then

                    ' Walks every history of the linked contact and compares IDs, so the cost
                    ' grows with that contact's history count; if no ID matches, control falls
                    ' through to the company search instead of returning.
                    For Each ContactHistory In HostFramework.Histories.GetHistories(Nothing, Contact)
                        If ContactHistory.ID = HistoryGuid Then
                            Return ContactHistory
                        End If
                    Next
                End If
            End If


            ' Reached when the contact path found no link row, found no contact, or found no
            ' matching history.
            sSQL = "SELECT        COMPANY_HISTORY.COMPANYID " & _
                        "FROM           COMPANY_HISTORY " & _
                        "WHERE        (COMPANY_HISTORY.HISTORYID = '" & HistoryGuid.ToString & "')"

            dtReturn = Gallanex.Common.Data.SQL.getSQLDataTable(HostFramework, EntityDataMode.DataSource, sSQL, "History")
            If dtReturn.Rows.Count > 0 Then
                Company = Nothing

                Company = Companies.GetCompanyByGuid(HostFramework, New Guid(dtReturn.Rows(0).Item("COMPANYID").ToString))

                If Company IsNot Nothing Then

                    ' Companies use the longer GetHistories overload, passing AggregationType.None
                    ' and False, while contacts and opportunities use the two-argument overload.
                    For Each CompanyHistory In HostFramework.Histories.GetHistories(Nothing, Company, Act.Framework.ComponentModel.AggregationType.None, Nothing, False)
                        If CompanyHistory.ID = HistoryGuid Then
                            Return CompanyHistory
                        End If
                    Next
                End If
            End If


            ' Group links are checked third, with the same first-row-only rule and the same longer
            ' GetHistories overload as companies.
            sSQL = "SELECT        GROUP_HISTORY.GROUPID " & _
                        "FROM           GROUP_HISTORY " & _
                        "WHERE        (GROUP_HISTORY.HISTORYID = '" & HistoryGuid.ToString & "')"

            dtReturn = Gallanex.Common.Data.SQL.getSQLDataTable(HostFramework, EntityDataMode.DataSource, sSQL, "History")
            If dtReturn.Rows.Count > 0 Then
                Group = Nothing

                Group = Groups.GetGroupByGuid(HostFramework, New Guid(dtReturn.Rows(0).Item("GROUPID").ToString))

                If Group IsNot Nothing Then

                    For Each GroupHistory In HostFramework.Histories.GetHistories(Nothing, Group, Act.Framework.ComponentModel.AggregationType.None, Nothing, False)
                        If GroupHistory.ID = HistoryGuid Then
                            Return GroupHistory
                        End If
                    Next
                End If
            End If

            ' Opportunity links are the last place searched before the method gives up.
            sSQL = "SELECT        OPPORTUNITY_HISTORY.OPPORTUNITYID " & _
                       "FROM           OPPORTUNITY_HISTORY " & _
                       "WHERE        (OPPORTUNITY_HISTORY.HISTORYID = '" & HistoryGuid.ToString & "')"

            dtReturn = Gallanex.Common.Data.SQL.getSQLDataTable(HostFramework, EntityDataMode.DataSource, sSQL, "History")
            If dtReturn.Rows.Count > 0 Then
                Opportunity = Nothing

                Opportunity = Opportunities.GetOpportunityByGuid(HostFramework, New Guid(dtReturn.Rows(0).Item("OPPORTUNITYID").ToString))

                If Opportunity IsNot Nothing Then

                    For Each OpportunityHistory In HostFramework.Histories.GetHistories(Nothing, Opportunity)
                        If OpportunityHistory.ID = HistoryGuid Then
                            Return OpportunityHistory
                        End If
                    Next
                End If
            End If

            ' Nothing means none of the four link tables led to a history with this ID.
            Return Nothing
        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region

#End Region


#Region "AP 03 History Merge Field Code"                                                                 '=====================================================================================================================
    Public Shared Function GetHistoryMergeFields(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal lShowColumnNames As Boolean) As ArrayList
        ' Forwards to the overload that takes the flag first; the call passes only the flag and
        ' the framework.
        Return Gallanex.Common.Classes.Histories.GetHistoryMergeFields(lShowColumnNames, HostFramework)
    End Function


    ''' <summary>
    ''' This runction will return an arraylist of objectmergefields for the History Object.
    ''' Usage of this function will be to render the merge fields in a merge language assignment style treeview.
    ''' </summary>
    ''' <param name="HostFramework">ACT Framework Object</param>
    ''' <param name="lShowColumnNames">Display options for the object merge field(s)</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetHistoryMergeFields(ByVal lShowColumnNames As Boolean, ByVal HostFramework As ActFramework) As ArrayList

        Dim arReturn As New ArrayList
        Dim dbField As Act.Framework.Histories.HistoryFieldDescriptor

        ' One merge field is added for each descriptor, in the order the framework returns them.
        For Each dbField In HostFramework.Histories.GetFieldDescriptors
            ' Descriptors with no display name are left out, so they never appear in the
            ' merge-field tree.
            If dbField.DisplayName IsNot Nothing Then
                If lShowColumnNames = True Then
                    ' With column names shown, the label gains a table.column suffix; for example,
                    ' display name "Regarding", table "HISTORY" and column "REGARDING" give the
                    ' label "Regarding [HISTORY.REGARDING]".
                    arReturn.Add(New Gallanex.Common.Classes.Objects.ObjectMergeField(dbField.ColumnName, dbField.DisplayName & " [" & dbField.TableName & "." & dbField.ColumnName & "]", dbField.ColumnName, dbField.DisplayName, Nothing, dbField.TableName))
                Else
                    arReturn.Add(New Gallanex.Common.Classes.Objects.ObjectMergeField(dbField.ColumnName, dbField.DisplayName, dbField.ColumnName, dbField.DisplayName, Nothing, dbField.TableName))
                End If
            End If
        Next

        Return arReturn

    End Function


#End Region


    Public Shared Function GetHistoryFieldDescriptorByANY(ByVal sFieldName As String, ByVal HostFramework As Act.Framework.ActFramework) As Act.Framework.Histories.HistoryFieldDescriptor
        Try
            Dim dbField As Act.Framework.Histories.HistoryFieldDescriptor

            dbField = Nothing

            ' A leading "HISTORY " prefix, matched in any letter case, is removed up to and
            ' including the first space, so "History Regarding" becomes "Regarding" before any
            ' lookup.
            If sFieldName.ToUpper.StartsWith("HISTORY ") Then
                sFieldName = sFieldName.Substring(sFieldName.IndexOf(" ") + 1)
            End If

            ' These aliases turn the fixed keys used by AddColumnsForDefaultLayout (CREATE_DATE,
            ' EDIT_DATE, START_DATE_TIME, END_DATE_TIME, RECORD_MANAGER, HISTORY_TYPE) into
            ' descriptor Names; at most one of them can match, because each compares the same text
            ' against a different literal.
            If sFieldName.ToUpper = "CREATE_DATE" Then
                dbField = GetHistoryFieldDescriptorByName(HostFramework, "CREATEDATE")
            End If

            If sFieldName.ToUpper = "EDIT_DATE" Then
                dbField = GetHistoryFieldDescriptorByName(HostFramework, "EDITDATE")
            End If

            If sFieldName.ToUpper = "START_DATE_TIME" Then
                dbField = GetHistoryFieldDescriptorByName(HostFramework, "STARTDATE")
            End If

            If sFieldName.ToUpper = "END_DATE_TIME" Then
                dbField = GetHistoryFieldDescriptorByName(HostFramework, "ENDDATE")
            End If

            If sFieldName.ToUpper = "RECORD_MANAGER" Then
                dbField = GetHistoryFieldDescriptorByName(HostFramework, "ManageUserName")
            End If

            If sFieldName.ToUpper = "HISTORY_TYPE" Then
                dbField = GetHistoryFieldDescriptorByName(HostFramework, "HISTORYTYPE")
            End If


            ' From here on each strategy runs only when every earlier one returned Nothing, so the
            ' order is display name, Name, column name, then the data-member match; the first
            ' descriptor found is returned at once.
            If dbField Is Nothing Then
                dbField = GetHistoryFieldDescriptorByDisplayName(HostFramework, sFieldName)
            Else
                Return dbField
            End If


            If dbField Is Nothing Then
                dbField = GetHistoryFieldDescriptorByName(HostFramework, sFieldName)
            Else
                Return dbField
            End If

            If dbField Is Nothing Then
                dbField = GetHistoryFieldDescriptorByColumnName(HostFramework, sFieldName)
            Else
                Return dbField
            End If

            If dbField Is Nothing Then
                ' The data-member lookup compares against the descriptor's Name property.
                dbField = GetHistoryFieldDescriptorByDataMember(HostFramework, sFieldName)
            Else
                Return dbField
            End If

            If dbField Is Nothing Then

                ' Any exception raised while splitting the dotted form is swallowed, so a bad name
                ' leads to a Nothing result instead of an error.
                Try
                    ' Handles a "table.column" form by looking up only the part after the first
                    ' dot; for example, "HISTORY.REGARDING" is searched as the column name
                    ' "REGARDING".
                    If sFieldName.IndexOf(".") <> -1 Then
                        Dim sColumnName As String
                        Dim sTableName As String

                        sTableName = sFieldName.Substring(0, sFieldName.IndexOf("."))
                        sColumnName = sFieldName.Substring(sFieldName.IndexOf(".") + 1)

                        If dbField Is Nothing Then
                            dbField = GetHistoryFieldDescriptorByColumnName(HostFramework, sColumnName)
                        End If
                    End If

                Catch ex As Exception

                End Try
            Else
                Return dbField
            End If


            ' Nothing here means no strategy matched; callers must check for it before using the
            ' descriptor.
            If dbField Is Nothing Then
                Return Nothing
            Else

                Return dbField
            End If

        Catch ex As Exception
            Throw
        End Try
    End Function


    Public Shared Function GetHistoryFieldDescriptorByDisplayName(ByVal HostFramework As Act.Framework.ActFramework, ByVal sDisplayName As String) As Act.Framework.Histories.HistoryFieldDescriptor
        Dim dbField As Act.Framework.Histories.HistoryFieldDescriptor

        ' Matching ignores letter case, descriptors without a display name are skipped, and when
        ' two descriptors share a display name, the first in enumeration order wins.
        For Each dbField In HostFramework.Histories.GetFieldDescriptors
            If dbField.DisplayName IsNot Nothing AndAlso sDisplayName.ToUpper = dbField.DisplayName.ToUpper Then
                Return dbField
            End If
        Next
        Return Nothing

    End Function

    Public Shared Function GetHistoryFieldDescriptorByName(ByVal HostFramework As Act.Framework.ActFramework, ByVal sColumnName As String) As Act.Framework.Histories.HistoryFieldDescriptor
        Dim dbField As Act.Framework.Histories.HistoryFieldDescriptor

        For Each dbField In HostFramework.Histories.GetFieldDescriptors
            ' Compares against the descriptor's Name, not its ColumnName, ignoring letter case;
            ' sColumnName must be non-null because it is upper-cased for every comparison.
            If sColumnName.ToUpper = dbField.Name.ToUpper Then
                Return dbField
            End If
        Next
        Return Nothing

    End Function

    Public Shared Function GetHistoryFieldDescriptorByColumnName(ByVal HostFramework As Act.Framework.ActFramework, ByVal sColumnName As String) As Act.Framework.Histories.HistoryFieldDescriptor
        Dim dbField As Act.Framework.Histories.HistoryFieldDescriptor

        For Each dbField In HostFramework.Histories.GetFieldDescriptors
            ' Compares against the descriptor's database ColumnName, ignoring letter case; the
            ' first match in enumeration order is returned.
            If sColumnName.ToUpper = dbField.ColumnName.ToUpper Then
                Return dbField
            End If
        Next
        Return Nothing

    End Function

    Public Shared Function GetHistoryFieldDescriptorByDataMember(ByVal HostFramework As Act.Framework.ActFramework, ByVal sDatamember As String) As Act.Framework.Histories.HistoryFieldDescriptor
        Dim dbField As Act.Framework.Histories.HistoryFieldDescriptor

        For Each dbField In HostFramework.Histories.GetFieldDescriptors
            ' Matches on the descriptor's Name ignoring letter case, so for any input it returns
            ' the same descriptor as GetHistoryFieldDescriptorByName.
            If sDatamember.ToUpper = dbField.Name.ToUpper Then
                Return dbField
            End If
        Next
        Return Nothing

    End Function

#Region "Add columns to gridexview Procedures"                                                                               '=====================================================================================================================
    Public Shared Sub AddColumnsForDefaultLayout(ByVal HostFramework As Act.Framework.ActFramework, ByVal GridEx As Janus.Windows.GridEX.GridEX, ByVal lVisible As Boolean)

        Try

            ' Builds the fixed default layout in this order; the column keys must stay the same as
            ' the aliases handled in GetHistoryFieldDescriptorByANY, or those columns cannot be
            ' mapped back to descriptors.
            GridExColumnCreate(GridEx, FieldDataType.DateTime, "HISTORY", "CREATE_DATE", "CREATE_DATE", "Created", lVisible)
            GridExColumnCreate(GridEx, FieldDataType.DateTime, "HISTORY", "EDIT_DATE", "EDIT_DATE", "Edited", lVisible)
            GridExColumnCreate(GridEx, FieldDataType.Character, "HISTORY", "HISTORY_TYPE", "HISTORY_TYPE", "Type", lVisible)
            GridExColumnCreate(GridEx, FieldDataType.Character, "HISTORY", "REGARDING", "REGARDING", "Regarding", lVisible)
            GridExColumnCreate(GridEx, FieldDataType.Memo, "HISTORY", "DETAILS", "DETAILS", "Details", lVisible)
            ' The width and four-line wrap are applied only if a column with the key "HISTORY
            ' REGARDING" exists after creation; otherwise the step is skipped silently.
            If GridEx.RootTable.Columns("HISTORY REGARDING") IsNot Nothing Then
                GridEx.RootTable.Columns("HISTORY REGARDING").Width = 400
                GridEx.RootTable.Columns("HISTORY REGARDING").MaxLines = 4
            End If
            ' Details gets the same treatment with a narrower width of 300 and also wraps to four
            ' lines.
            If GridEx.RootTable.Columns("HISTORY DETAILS") IsNot Nothing Then
                GridEx.RootTable.Columns("HISTORY DETAILS").Width = 300
                GridEx.RootTable.Columns("HISTORY DETAILS").MaxLines = 4
            End If
            GridExColumnCreate(GridEx, FieldDataType.Number, "HISTORY", "DURATION", "DURATION", "Duration", lVisible)
            GridExColumnCreate(GridEx, FieldDataType.DateTime, "HISTORY", "START_DATE_TIME", "START_DATE_TIME", "Started", lVisible)
            GridExColumnCreate(GridEx, FieldDataType.DateTime, "HISTORY", "END_DATE_TIME", "END_DATE_TIME", "Ended", lVisible)
            GridExColumnCreate(GridEx, FieldDataType.Character, "HISTORY", "RECORD_MANAGER", "RECORD_MANAGER", "Manager", lVisible)
            ' The cleared-activity ID column is always hidden, whatever lVisible is.
            GridExColumnCreate(GridEx, FieldDataType.Character, "HISTORY", "ACCESSOR_ACTIVITY_CLEAREDID", "ACCESSOR_ACTIVITY_CLEAREDID", "ClearedID", False)

            ' Grid-wide styling is applied last: lines in both directions and alternating rows
            ' drawn in FloralWhite.
            GridEx.GridLines = Janus.Windows.GridEX.GridLines.Both
            GridEx.AlternatingColors = True
            GridEx.AlternatingRowFormatStyle.BackColor = Color.FloralWhite

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Shared Sub AddColumnsFromFieldDescriptors(ByVal HostFramework As Act.Framework.ActFramework, ByVal GridEx As Janus.Windows.GridEX.GridEX, ByVal lVisible As Boolean)
        Try
            Dim dbField As Act.Framework.Histories.HistoryFieldDescriptor

            ' A hidden HISTORYID column is always added first, ahead of the descriptor columns.
            GridExColumnCreate(GridEx, FieldDataType.Character, "HISTORY", "HISTORYID", "HISTORYID", "HISTORYID", False)

            For Each dbField In HostFramework.Histories.GetFieldDescriptors
                ' Each descriptor's DisplayName is used as key, caption and label, and its ACT
                ' field type sets the column type; all of these columns share the lVisible
                ' setting.
                GridExColumnCreate(GridEx, dbField.ACTFieldType, "HISTORY", dbField.DisplayName, dbField.DisplayName, dbField.DisplayName, lVisible)
            Next

        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Shared Sub AddColumnsFromDescriptors(ByVal HostFramework As ActFramework, ByVal mGrid As Janus.Windows.GridEX.GridEX, ByVal CustomColumns As Boolean)
        Try
            Dim dbField As Act.Framework.Histories.HistoryFieldDescriptor

            If CustomColumns Then
                ' When CustomColumns is True, six visible columns with "HISTORY ..." keys are
                ' added before the descriptor columns.
                GridExColumnCreate(mGrid, FieldDataType.Character, "HISTORY", "HISTORY Type", "HISTORY Type", "Type", True)
                GridExColumnCreate(mGrid, FieldDataType.Character, "HISTORY", "HISTORY Type Description", "HISTORY Type Description", "Type Description", True)
                GridExColumnCreate(mGrid, FieldDataType.Memo, "HISTORY", "HISTORY Details", "HISTORY Details", "Details", True)
                GridExColumnCreate(mGrid, FieldDataType.Date, "HISTORY", "HISTORY CreateDate", "HISTORY CreateDate", "CreateDate", True)
                GridExColumnCreate(mGrid, FieldDataType.Character, "HISTORY", "HISTORY CreateUserName", "HISTORY CreateUserName", "CreateUserName", True)
                GridExColumnCreate(mGrid, FieldDataType.Character, "HISTORY", "HISTORY Regarding", "HISTORY Regarding", "Regarding", True)
            End If

            For Each dbField In HostFramework.Histories.GetFieldDescriptors
                ' Unlike AddColumnsFromFieldDescriptors, every descriptor column here is created
                ' hidden, so only the custom columns are shown at first.
                GridExColumnCreate(mGrid, dbField.ACTFieldType, "HISTORY", dbField.DisplayName, dbField.DisplayName, dbField.DisplayName, False)
            Next

        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

End Class
