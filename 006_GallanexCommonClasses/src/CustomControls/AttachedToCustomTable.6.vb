' Builds the SQL text pieces the custom-table grid uses to query its rows: an ORDER BY clause from
' the sort criteria, and SELECT or GROUP BY column lists from the grid's sort keys and visible
' columns. All three members read shared control state (EntityName, HostTableName,
' ChildEntityManager and the GridEX_CustomTables root table), so that state must be set and the
' grid's columns bound before any of them is called. Selected columns get bracketed aliases of the
' form "[<entity> <field>]". The ORDER BY terms name those same aliases, so a sort term only works
' against a SELECT that produced a matching alias. Each member logs any exception through LogError
' and returns a string instead of throwing.
Imports System.ComponentModel
Imports System.Data.DataRowVersion
Imports Gallanex.Common.Data
Imports Gallanex.Common.Data.SQL
Imports Act.Framework.Extensions
Imports Janus.Data
Imports Act.Framework
Imports Act.Shared.Collections
Imports Janus.Windows
Imports Janus.Windows.GridEX
Imports Gallanex.Common.Utilities
Imports Act.Framework.CustomEntities
Imports Act.Framework.MutableEntities
Imports Act.Framework.Opportunities
Imports Act.Framework.Companies
Imports Act.Framework.Groups
Imports Act.Framework.Contacts

Namespace CustomControls
    Partial Public Class AttachedToCustomTable
        Inherits usrAttachedToCustomTable

#Region "Properties"

''' <summary>
''' Turns each entry of CustomTableSortCriteria into a "[alias] ASC " or "[alias] DESC " term, joins
''' the terms with commas and prefixes "ORDER BY  ". A criterion adds a term only when the grid has
''' at least one visible column whose Tag is the same descriptor kind. It adds at most one term,
''' because each inner loop leaves on its first append. Example: a Contact alias Name ascending,
''' then a custom alias Status descending on entity "Service Call", gives "ORDER BY  [CONTACT Name]
''' ASC , [Service Call Status] DESC ".
''' </summary>
Private Function GetSortStringFromCriteria(ByVal SortCriteriaList As SortCriteria(), ByVal CurrentHostTableName As ACTData.ACTTableName) As String
    Try
        Dim outStr As String = ""
        ' Nothing criteria means no sort; control falls through to the empty-string return at the
        ' end.
        If Me.CustomTableSortCriteria Is Nothing = False Then
            For Each mysortcriteria As SortCriteria In CustomTableSortCriteria
                ' The first matching TypeOf wins. A descriptor that would also satisfy a later,
                ' broader test (MutableEntityFieldDescriptor, PropertyDescriptor) is handled here,
                ' so keep the specific kinds first if the branches are reordered.
                If TypeOf mysortcriteria.Property Is CustomEntityFieldDescriptor Then
                    ' do addition work that needs to be done for this type of entity
                    For Each col As GridEXColumn In GridEX_CustomTables.RootTable.Columns
                        ' The column loop only checks that a visible custom-field column exists;
                        ' the term's text comes from the sort criterion, not from col.
                        If col.Visible = True Then
                            If TypeOf col.Tag Is CustomEntityFieldDescriptor Then
                                ' This equal comparison only makes sure each custom column is added only once to the select statement
                                If DirectCast(mysortcriteria.Property, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).TableName.ToUpper.Contains(EntityName.ToUpper) Then
                                    If DirectCast(mysortcriteria.Property, MutableEntityFieldDescriptor).Alias Is Nothing = False Then
                                        ' Strips an entity-name prefix already present in the
                                        ' alias so it is not doubled. Example: EntityName "Service
                                        ' Call" and alias "service call priority" upper-case to
                                        ' "SERVICE CALL PRIORITY", which loses "SERVICE CALL " and
                                        ' yields "[Service Call PRIORITY] ASC ". Replace removes
                                        ' every occurrence of the prefix text, not only the
                                        ' leading one.
                                        If DirectCast(mysortcriteria.Property, MutableEntityFieldDescriptor).Alias.ToUpper.StartsWith(EntityName.ToUpper & " ") Then
                                            outStr += IIf(outStr <> String.Empty, ", ", "") & "[" & EntityName & " " & DirectCast(mysortcriteria.Property, MutableEntityFieldDescriptor).Alias.ToUpper.Replace(EntityName.ToUpper & " ", "") & "]" & IIf(mysortcriteria.Order = ListSortDirection.Ascending, " ASC ", " DESC ")
                                        Else
                                            outStr += IIf(outStr <> String.Empty, ", ", "") & "[" & EntityName & " " & DirectCast(mysortcriteria.Property, MutableEntityFieldDescriptor).Alias & "]" & IIf(mysortcriteria.Order = ListSortDirection.Ascending, " ASC ", " DESC ")
                                        End If
                                    End If
                                ElseIf DirectCast(mysortcriteria.Property, MutableEntityFieldDescriptor).TableName.ToUpper.Contains(EntityName.Replace(" ", "").ToUpper) Then
                                    If DirectCast(mysortcriteria.Property, MutableEntityFieldDescriptor).Alias Is Nothing = False Then
                                        outStr += IIf(outStr <> String.Empty, ", ", "") & "[" & EntityName & " " & DirectCast(mysortcriteria.Property, MutableEntityFieldDescriptor).Alias & "]" & IIf(mysortcriteria.Order = ListSortDirection.Ascending, " ASC ", " DESC ")
                                    End If
                                Else ' it is a sub entity
                                    If DirectCast(mysortcriteria.Property, MutableEntityFieldDescriptor).Alias Is Nothing = False Then
                                        ' The bracket prefix here is the upper-cased table name
                                        ' minus its first five characters. A table name shorter
                                        ' than five characters throws, and the Catch turns that
                                        ' into an empty result.
                                        Dim TableName As String = DirectCast(mysortcriteria.Property, MutableEntityFieldDescriptor).TableName.ToUpper.Substring(5)
                                        outStr += IIf(outStr <> String.Empty, ", ", "") & "[" & TableName & " " & DirectCast(mysortcriteria.Property, MutableEntityFieldDescriptor).Alias & "]" & IIf(mysortcriteria.Order = ListSortDirection.Ascending, " ASC ", " DESC ")
                                    End If
                                End If

                                ' Leaves after the first visible custom-field column whether or
                                ' not a term was appended, so a Nothing alias adds nothing for
                                ' this criterion.
                                Exit For
                            End If
                        End If
                    Next
                ElseIf TypeOf mysortcriteria.Property Is Act.Framework.Contacts.ContactFieldDescriptor Then
                    ' do addition work that needs to be done for this type of entity
                    For Each col As GridEXColumn In GridEX_CustomTables.RootTable.Columns
                        If col.Visible = True Then
                            If TypeOf col.Tag Is Act.Framework.Contacts.ContactFieldDescriptor Then
                                ' Exit For sits inside the alias check here, so a Nothing alias
                                ' keeps looping over columns but can never append: the result is
                                ' the same as leaving at once.
                                If DirectCast(mysortcriteria.Property, Act.Framework.Contacts.ContactFieldDescriptor).Alias Is Nothing = False Then
                                    outStr += IIf(outStr <> String.Empty, ", ", "") & "[CONTACT " & DirectCast(mysortcriteria.Property, Act.Framework.Contacts.ContactFieldDescriptor).Alias & "]" & IIf(mysortcriteria.Order = ListSortDirection.Ascending, " ASC ", " DESC ")
                                    Exit For
                                End If
                            End If
                        End If
                    Next
                ElseIf TypeOf mysortcriteria.Property Is Act.Framework.Companies.CompanyFieldDescriptor Then
                    ' do addition work that needs to be done for this type of entity
                    For Each col As GridEXColumn In GridEX_CustomTables.RootTable.Columns
                        If col.Visible = True Then
                            If TypeOf col.Tag Is Act.Framework.Companies.CompanyFieldDescriptor Then
                                If DirectCast(mysortcriteria.Property, Act.Framework.Companies.CompanyFieldDescriptor).Alias Is Nothing = False Then
                                    outStr += IIf(outStr <> String.Empty, ", ", "") & "[COMPANY " & DirectCast(mysortcriteria.Property, Act.Framework.Companies.CompanyFieldDescriptor).Alias & "]" & IIf(mysortcriteria.Order = ListSortDirection.Ascending, " ASC ", " DESC ")
                                    Exit For
                                End If
                            End If
                        End If
                    Next
                ElseIf TypeOf mysortcriteria.Property Is Act.Framework.Groups.GroupFieldDescriptor Then
                    ' do addition work that needs to be done for this type of entity
                    For Each col As GridEXColumn In GridEX_CustomTables.RootTable.Columns
                        If col.Visible = True Then
                            If TypeOf col.Tag Is Act.Framework.Groups.GroupFieldDescriptor Then
                                If DirectCast(mysortcriteria.Property, Act.Framework.Groups.GroupFieldDescriptor).Alias Is Nothing = False Then
                                    outStr += IIf(outStr <> String.Empty, ", ", "") & "[GROUP " & DirectCast(mysortcriteria.Property, Act.Framework.Groups.GroupFieldDescriptor).Alias & "]" & IIf(mysortcriteria.Order = ListSortDirection.Ascending, " ASC ", " DESC ")
                                    Exit For
                                End If
                            End If
                        End If
                    Next
                ElseIf TypeOf mysortcriteria.Property Is Act.Framework.Opportunities.OpportunityFieldDescriptor Then
                    ' do addition work that needs to be done for this type of entity
                    For Each col As GridEXColumn In GridEX_CustomTables.RootTable.Columns
                        If col.Visible = True Then
                            If TypeOf col.Tag Is Act.Framework.Opportunities.OpportunityFieldDescriptor Then
                                If DirectCast(mysortcriteria.Property, Act.Framework.Opportunities.OpportunityFieldDescriptor).Alias Is Nothing = False Then
                                    outStr += IIf(outStr <> String.Empty, ", ", "") & "[OPPORTUNITY " & DirectCast(mysortcriteria.Property, Act.Framework.Opportunities.OpportunityFieldDescriptor).Alias & "]" & IIf(mysortcriteria.Order = ListSortDirection.Ascending, " ASC ", " DESC ")
                                    Exit For
                                End If
                            End If
                        End If
                    Next
                ElseIf TypeOf mysortcriteria.Property Is MutableEntityFieldDescriptor Then
                    ' do addition work that needs to be done for this type of entity
                    For Each col As GridEXColumn In GridEX_CustomTables.RootTable.Columns
                        If col.Visible = True Then
                            If TypeOf col.Tag Is MutableEntityFieldDescriptor Then
                                If DirectCast(mysortcriteria.Property, MutableEntityFieldDescriptor).Alias Is Nothing = False Then
                                    outStr += IIf(outStr <> String.Empty, ", ", "") & "[OPPORTUNITY " & DirectCast(mysortcriteria.Property, MutableEntityFieldDescriptor).Alias & "]" & IIf(mysortcriteria.Order = ListSortDirection.Ascending, " ASC ", " DESC ")
                                    Exit For
                                End If
                            End If
                        End If
                    Next
                ElseIf TypeOf mysortcriteria.Property Is PropertyDescriptor Then
                    ' Fallback for plain property descriptors. The property name is mapped to an
                    ' upper-case underscore column name and prefixed with the upper-cased entity
                    ' name.
                    For Each col As GridEXColumn In GridEX_CustomTables.RootTable.Columns
                        If col.Visible = True Then
                            If TypeOf col.Tag Is PropertyDescriptor Then
                                If mysortcriteria.Property.Name Is Nothing = False Then
                                    Dim FieldName As String = mysortcriteria.Property.Name
                                    'if it doesnt, then the name can have problems with the GetFieldForChildSortOrdering() Function call below
                                    'for ex: COMPANY, CONTACT. This requires underscore field names.
                                    If mysortcriteria.Property.Name = "CreateDate" Then
                                        FieldName = "CREATE_DATE"
                                    ElseIf mysortcriteria.Property.Name = "HistoryType" Then
                                        FieldName = "HISTORY_TYPE"
                                    ElseIf mysortcriteria.Property.Name = "StartDate" Then
                                        FieldName = "START_DATE_TIME"
                                    ElseIf mysortcriteria.Property.Name = "EditDate" Then
                                        FieldName = "EDIT_DATE"
                                    ElseIf mysortcriteria.Property.Name = "ManageUserName" Then
                                        FieldName = "RECORD_MANAGER"
                                    ElseIf mysortcriteria.Property.Name = "NoteText" Then
                                        FieldName = "NOTE"
                                    ElseIf mysortcriteria.Property.Name = "DisplayDate" Then
                                        FieldName = "NOTE_DATE"
                                    ElseIf mysortcriteria.Property.Name = "IsPrivate" Then
                                        FieldName = "PRIVATE"
                                    ElseIf mysortcriteria.Property.Name = "CreateUserName" Then
                                        FieldName = "RECORD_CREATOR"
                                    ElseIf mysortcriteria.Property.Name = "EndDate" And CType(col.Tag, Act.Framework.Histories.HistoryFieldDescriptor).TableName.ToUpper = "TBL_HISTORY" Then 'for both activities and history, gets mapped to 2 diff tables.
                                        FieldName = "END_DATE_TIME"
                                    ElseIf mysortcriteria.Property.Name = "EndDate" And CType(col.Tag, Act.Framework.Histories.HistoryFieldDescriptor).TableName.ToUpper = "TBL_ATTACHMENT" Then 'for both activities and history, gets mapped to 2 diff tables
                                        FieldName = "END_DATE_TIME"
                                    End If

                                    outStr += IIf(outStr <> String.Empty, ", ", "") & "[" & EntityName.ToUpper & " " & FieldName & "]" & IIf(mysortcriteria.Order = ListSortDirection.Ascending, " ASC ", " DESC ")
                                    Exit For
                                End If
                            End If
                        End If
                    Next
                Else
                    ' Reached when Property is none of the tested types. It still casts the
                    ' property to MutableEntityFieldDescriptor for its alias, and if that cast
                    ' fails, the exception is logged and String.Empty is returned.
                    For Each col As GridEXColumn In GridEX_CustomTables.RootTable.Columns
                        If col.Visible = True Then
                            If TypeOf col.Tag Is CustomEntityFieldDescriptor Then
                                If DirectCast(mysortcriteria.Property, MutableEntityFieldDescriptor).Alias Is Nothing = False Then
                                    outStr += IIf(outStr <> String.Empty, ", ", "") & "[" & EntityName & " " & DirectCast(mysortcriteria.Property, MutableEntityFieldDescriptor).Alias & "]" & IIf(mysortcriteria.Order = ListSortDirection.Ascending, " ASC ", " DESC ")
                                    Exit For
                                End If
                            End If
                        End If
                    Next
                End If
            Next
        End If
        ' The two spaces after ORDER BY are part of the returned text. Callers get String.Empty,
        ' not a bare "ORDER BY", when no term was built.
        If outStr <> String.Empty Then
            Return "ORDER BY  " & outStr
        Else
            Return String.Empty
        End If
    Catch ex As Exception
        ' Any failure discards the partly built clause, so the caller gets String.Empty and no
        ' sorting at all.
        LogError.Write(ex, "GetSortStringFromCriteria")
    End Try
    Return String.Empty
End Function

''' <summary>
''' Short SELECT list: the entity's ID column plus one expression per grid sort key, each aliased to
''' its column's DataMember so ORDER BY terms can name it. Example: EntityName "Service Call" starts
''' it as "SELECT [SERVICE CALL].[SERVICECALLID] AS [Service Call SERVICE CALLID] ".
''' </summary>
Private ReadOnly Property GetSelectStringfromGridExUnified() As String
    Get
        Dim OutStr As String = String.Empty
        Try
            If SQL.isParentACTEntity(EntityName.ToUpper) Then
                OutStr = "SELECT [" & EntityName.ToUpper & "].[" & EntityName.Replace(" ", "").ToUpper & "ID] AS [" & EntityName & " " & EntityName.ToUpper & "ID] "
            Else
                OutStr = "SELECT [" & EntityName.ToUpper & "].[" & EntityName.Replace(" ", "").ToUpper & "ID] AS [" & EntityName & " " & EntityName.ToUpper & "ID] "
            End If
            For Each sortkey As GridEXSortKey In GridEX_CustomTables.RootTable.SortKeys
                ' Sort-key columns are always converted against TBL_CUSTOM with Nothing as the
                ' descriptor. The full column list below passes HostTableName and the column Tag
                ' instead.
                OutStr += ", " & Gallanex.Common.Data.SQL.ConvertDataMemberForOLEDB2Child(ACTData.ACTTableName.TBL_CUSTOM, EntityName, sortkey.Column.DataMember, Nothing, False, ChildEntityManager) & " AS [" & sortkey.Column.DataMember & "]"
            Next
            Return OutStr
        Catch ex As Exception
            ' A failure here returns whatever had been built before the exception, which can be a
            ' SELECT lacking some sort-key columns.
            LogError.Write(ex, "GetSelectStringfromGridExUnified")
        End Try
        Return OutStr
    End Get
End Property

''' <summary>
''' Produces either the SELECT list (isGroupby False) or the matching GROUP BY list (True) from the
''' same column walk, so the two strings line up expression for expression. The select side adds "
''' AS [alias]", while the group side lists the bare expression. Entities that SQL.isParentACTEntity
''' rejects also carry ParentEntityID and ParentEntityName in both forms.
''' </summary>
Private ReadOnly Property GetSelectGroupbyStringfromGridExUnified(ByVal isGroupby As Boolean) As String
    Get
        Dim OutStr As String = String.Empty
        Try
            If isGroupby = True Then
                If SQL.isParentACTEntity(EntityName.ToUpper) Then
                    OutStr = "GROUP BY [" & EntityName.ToUpper & "].[" & EntityName.Replace(" ", "").ToUpper & "ID], " _
                    & "[" & EntityName.ToUpper & "].[CREATE_DATE] , " _
                    & "[" & EntityName.ToUpper & "].[EDIT_DATE] "
                Else
                    OutStr = "GROUP BY [" & EntityName.ToUpper & "].[" & EntityName.Replace(" ", "").ToUpper & "ID] , " _
                    & "[" & EntityName.ToUpper & "].[ParentEntityID], " _
                    & "[" & EntityName.ToUpper & "].[ParentEntityName], " _
                    & "[" & EntityName.ToUpper & "].[CREATE_DATE] , " _
                    & "[" & EntityName.ToUpper & "].[EDIT_DATE] "
                End If
            Else
                If SQL.isParentACTEntity(EntityName.ToUpper) Then
                    OutStr = "SELECT [" & EntityName.ToUpper & "].[" & EntityName.Replace(" ", "").ToUpper & "ID] AS [" & EntityName & " " & EntityName.ToUpper & "ID], " _
                    & "[" & EntityName.ToUpper & "].[CREATE_DATE] as [" & EntityName.ToUpper & " CREATE_DATE], " _
                    & "[" & EntityName.ToUpper & "].[EDIT_DATE] as [" & EntityName.ToUpper & " EDIT_DATE] "
                Else
                    OutStr = "SELECT [" & EntityName.ToUpper & "].[" & EntityName.Replace(" ", "").ToUpper & "ID] AS [" & EntityName & " " & EntityName.ToUpper & "ID], " _
                    & "[" & EntityName.ToUpper & "].[ParentEntityID] as [" & EntityName.ToUpper & " ParentEntityID], " _
                    & "[" & EntityName.ToUpper & "].[ParentEntityName] as [" & EntityName.ToUpper & " ParentEntityName], " _
                    & "[" & EntityName.ToUpper & "].[CREATE_DATE] as [" & EntityName.ToUpper & " CREATE_DATE], " _
                    & "[" & EntityName.ToUpper & "].[EDIT_DATE] as [" & EntityName.ToUpper & " EDIT_DATE] "
                End If
            End If

            ''''Modified 11-Aug-2013 for Contact Lookup - Multi Contact Company not showing issue
            ''''Custom Fields are populated with the tablename as well - Important
            Dim i As Integer = 0
            ' Columns are walked by display position through GetColumnInPosition, so emitted
            ' columns follow the grid's on-screen order; hidden columns are skipped.
            Dim intColumnCount As Integer = GridEX_CustomTables.RootTable.Columns.Count - 1
            Dim cl As GridEXColumn
            For i = 0 To intColumnCount
                cl = GridEX_CustomTables.RootTable.Columns.GetColumnInPosition(i)
                If cl.Visible = True Then

                    ' Activity and contact-contact hosts add no grid columns, leaving only the
                    ' fixed ID, parent and date columns built above.
                    Select Case HostTableName
                        Case ACTData.ACTTableName.TBL_ACTIVITY

                        Case ACTData.ACTTableName.TBL_CONTACT_CONTACT

                        Case Else
                            Dim ColStr As String = ""
                            ' An empty conversion result means the column has no SQL expression,
                            ' and it is left out of the list.
                            ColStr = ConvertDataMemberForOLEDB2Child(HostTableName, EntityName, cl.DataMember, cl.Tag, False, ChildEntityManager)
                            If ColStr <> String.Empty Then
                                Dim stradd As String = ColStr & " AS [" & cl.DataMember & "]"
                                ' For the three contact-list data members, the duplicate test
                                ' below looks for the fixed [CONTACT].[CONTACT] text instead of
                                ' the column's own alias form.
                                If cl.DataMember = "CONTACT Contacts - All" Or cl.DataMember = "CONTACT Contacts - No Users" Or cl.DataMember = "CONTACT Contacts - User Only" Then
                                    If isGroupby Then
                                        stradd = "[CONTACT].[CONTACT] "
                                    Else
                                        stradd = "[CONTACT].[CONTACT] AS [CONTACT CONTACT]"
                                    End If
                                End If
                                ' A case-insensitive substring test against everything built so
                                ' far keeps an expression from being emitted twice. stradd serves
                                ' only this test; what gets appended is ColStr.
                                If OutStr.ToUpper.Contains(stradd.ToUpper) = False Then
                                    If isGroupby Then
                                        ' GROUP BY takes the bare expression, because an alias is
                                        ' only valid in the SELECT list.
                                        OutStr += ", " & ColStr & " "
                                    Else
                                        OutStr += ", " & ColStr & " AS [" & cl.DataMember & "]"
                                    End If
                                End If
                            End If
                    End Select
                End If
            Next
            Return OutStr
        Catch ex As Exception
            ' A failure returns the OutStr built up to that point, so a GROUP BY and its SELECT
            ' can end up with different column sets.
            LogError.Write(ex, "SQLSelectGroupByStringfromGridExUNified")
        End Try
        Return OutStr
    End Get
End Property

#End Region

    End Class
End Namespace
