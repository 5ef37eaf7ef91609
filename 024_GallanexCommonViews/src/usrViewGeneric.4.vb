' Builds the SQL fragments the generic view uses to query its host table: a SELECT column list and
' a WHERE clause. The SELECT text starts with a key column chosen by HostTableName. It then adds
' the host application's current sort fields for contacts, companies, groups and opportunities,
' and then each visible grid column, taken in display order. The WHERE text joins these parts with
' AND: the date boxes, unchecked Yes/No rules, the selected users, the Custom1 panel and a
' one-shot fragment from the find form. Each builder catches its own exceptions and logs them
' through LogError.Write.
#Region "Imports"

Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.UI.ActionEvents
Imports Act.UI.ContactMiniView
Imports Act.UI.EntityMiniView
Imports Act.Framework.Database
Imports Act.Framework.MutableEntities
Imports Act.Framework.MutableEntities.BaseClasses
Imports Act.Framework.Notes
Imports Act.Framework.Opportunities
Imports Act.Framework.Companies
Imports Act.Framework.Groups
Imports Act.Framework.CustomEntities

Imports Gallanex.Common.Classes.Companies
Imports Gallanex.Common.Classes.CustomSubEntity
Imports Gallanex.Common.Classes.CustomEntities
Imports Gallanex.Common.Classes.Contacts
Imports Gallanex.Common.Classes.Groups
Imports Gallanex.Common.Classes.Notes
Imports Gallanex.Common.Classes.Opportunities
Imports Gallanex.Common.Classes.MutableEntities

Imports Janus.Windows.GridEX
Imports Act.Shared.Collections


Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.Classes

#End Region

Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl


#Region "SQL Statement Components "

    ''' <summary>
    ''' Returns the SELECT clause for the grid. JoinTableName lets columns whose DataMember starts
    ''' with that name, or with EntityName, followed by a space, into the list. On an exception the
    ''' text built so far is returned, so a failure partway through gives a shorter column list, not
    ''' an empty one.
    ''' </summary>
    Private ReadOnly Property SQLSelectStringfromGridEx(ByVal JoinTableName As String) As String
        Get
            ' Starts empty so that the catch path at the end still returns a string, never
            ' Nothing.
            Dim SelectString As String = String.Empty

            ' Every later append begins with a comma, so this first key column must always be set
            ' before anything else is added.
            Try
                ' The key column depends on the table. Contact-to-contact rows use a fixed column;
                ' custom sub-entities add their parent columns; every other table uses the
                ' [ENTITY].[ENTITYID] form.
                Select Case HostTableName
                    Case ACTTableName.CONTACT_CONTACT 'For Contact to Contact Relationship History
                        ' Contact-to-contact history takes its key from CONTACTID1. The alias is
                        ' fixed, so it does not depend on EntityName.
                        SelectString = "SELECT [CONTACT_CONTACT].[CONTACTID1] AS [CONTACT_CONTACT CONTACT_CONTACTID] "

                    ' For these custom sub-entity tables, the key column comes with ParentEntityID
                    ' and ParentEntityName. For example, EntityName "Sub Item" gives SELECT [SUB
                    ' ITEM].[SUBITEMID] AS [Sub Item SUB ITEMID] followed by the two parent
                    ' columns; spaces are removed only in the ID column name.
                    Case ACTTableName.CustomEntities4, ACTTableName.CustomEntities8, ACTTableName.CustomEntities9, ACTTableName.CustomEntities10, ACTTableName.CustomEntities11, ACTTableName.CustomEntities13, ACTTableName.CustomEntities14, ACTTableName.CustomEntities15, ACTTableName.CustomEntities20, ACTTableName.CustomEntities30, ACTTableName.CustomEntities60, _
                    ACTTableName.CustomEntities61, ACTTableName.CustomEntities62, ACTTableName.CustomEntities63, ACTTableName.CustomEntities64, ACTTableName.CustomEntities65
                        'For Custom Entities Sub Tables with Three parents
                        SelectString = "SELECT [" & EntityName.ToUpper & "].[" & EntityName.Replace(" ", "").ToUpper & "ID] AS [" & EntityName & " " & EntityName.ToUpper & "ID], [" & EntityName.ToUpper & "].[ParentEntityID] as [" & EntityName.ToUpper & " ParentEntityID], [" & EntityName.ToUpper & "].[ParentEntityName] as [" & EntityName.ToUpper & " ParentEntityName]"
                    ' Example: EntityName "History" gives SELECT [HISTORY].[HISTORYID] AS [History
                    ' HISTORYID], with a trailing space before the next comma.
                    Case Else
                        'Specify Primary Key AS [Entity Name]+[Entity NAME]ID]
                        'NOTE:::::::: EntityName vs HostTableName... the EntityName is Generic, need to have specific that is table related..EX Contact vs. Contact_Contact
                        SelectString = "SELECT [" & EntityName.ToUpper & "].[" & EntityName.Replace(" ", "").ToUpper & "ID] AS [" & EntityName & " " & EntityName.ToUpper & "ID] "
                End Select

                'Add OutsideTable items from Application Reporting Fields constructed from the GridEX Columns
                If Not (HostApplication Is Nothing) Then
                    ' Sort-field columns are added only for these four table types. Any other host
                    ' table skips this block and relies on the grid columns alone.
                    Select Case HostTableName
#Region "Specific Entities"
                        ' Each sort criterion of the host's current contact list adds one column,
                        ' so the rows can be ordered by fields that might not be visible in the
                        ' grid.
                        Case ACTTableName.CONTACT
                            ' With no sort criteria the loop is skipped. A criterion whose
                            ' Property is not a ContactFieldDescriptor makes the cast throw, and
                            ' the catch then returns the partial select.
                            If Not HostApplication.ApplicationState.CurrentContactList.SortCriteria Is Nothing Then
                                For Each CurrentSortCriteria As Act.Shared.Collections.SortCriteria In HostApplication.ApplicationState.CurrentContactList.SortCriteria
                                    Dim ContactDisplayName As String = String.Empty
                                    ' A non-Nothing alias wins over the display name, even if it
                                    ' is empty. The chosen name becomes part of both the data
                                    ' member and the column alias.
                                    If CType(CurrentSortCriteria.Property, Act.Framework.Contacts.ContactFieldDescriptor).Alias Is Nothing Then
                                        ContactDisplayName = CType(CurrentSortCriteria.Property, Act.Framework.Contacts.ContactFieldDescriptor).DisplayName
                                    Else
                                        ContactDisplayName = CType(CurrentSortCriteria.Property, Act.Framework.Contacts.ContactFieldDescriptor).Alias
                                    End If

                                    'Specify Primary Key AS [Entity Name]+[Entity NAME]ID]
                                    'NOTE:::::::: EntityName vs HostTableName... the EntityName is Generic, need to have specific that is table related..EX Contact vs. Contact_Contact

                                    Dim SortValue As String = ConvertDataMemberForOLEDB2("CONTACT " & ContactDisplayName, CType(CurrentSortCriteria.Property, ContactFieldDescriptor), False)
                                    ' A criterion is added only when ConvertDataMemberForOLEDB2
                                    ' returns text. For example, a display name "Title" gives
                                    ' ",<expression> AS [CONTACT Title]".
                                    If SortValue <> String.Empty Then SelectString += "," & SortValue & " AS [CONTACT " & ContactDisplayName & "]"
                                Next
                            End If

                        ' Works the same way as the contact branch, but reads the current company
                        ' list and uses a COMPANY prefix and CompanyFieldDescriptor casts.
                        Case ACTTableName.COMPANY
                            If Not HostApplication.ApplicationState.CurrentCompanyList.SortCriteria Is Nothing Then
                                For Each CurrentSortCriteria As Act.Shared.Collections.SortCriteria In HostApplication.ApplicationState.CurrentCompanyList.SortCriteria
                                    Dim CompanyDisplayName As String = String.Empty
                                    If CType(CurrentSortCriteria.Property, Act.Framework.Companies.CompanyFieldDescriptor).Alias Is Nothing Then
                                        CompanyDisplayName = CType(CurrentSortCriteria.Property, Act.Framework.Companies.CompanyFieldDescriptor).DisplayName
                                    Else
                                        CompanyDisplayName = CType(CurrentSortCriteria.Property, Act.Framework.Companies.CompanyFieldDescriptor).Alias
                                    End If

                                    'Specify Primary Key AS [Entity Name]+[Entity NAME]ID]
                                    'NOTE:::::::: EntityName vs HostTableName... the EntityName is Generic, need to have specific that is table related..EX Contact vs. Contact_Contact

                                    Dim SortValue As String = ConvertDataMemberForOLEDB2("COMPANY " & CompanyDisplayName, CType(CurrentSortCriteria.Property, CompanyFieldDescriptor), False)
                                    ' Sort columns are not checked for duplicates here. The
                                    ' grid-column loop below does check against them, so a grid
                                    ' column with the same expression and alias is not added
                                    ' twice.
                                    If SortValue <> String.Empty Then SelectString += "," & SortValue & " AS [COMPANY " & CompanyDisplayName & "]"
                                Next
                            End If

                        ' Works the same way as the contact branch, for the current group list
                        ' with a GROUP prefix.
                        Case ACTTableName.GROUP
                            If Not HostApplication.ApplicationState.CurrentGroupList.SortCriteria Is Nothing Then
                                For Each CurrentSortCriteria As Act.Shared.Collections.SortCriteria In HostApplication.ApplicationState.CurrentGroupList.SortCriteria
                                    Dim GroupDisplayName As String = String.Empty
                                    If CType(CurrentSortCriteria.Property, Act.Framework.Groups.GroupFieldDescriptor).Alias Is Nothing Then
                                        GroupDisplayName = CType(CurrentSortCriteria.Property, Act.Framework.Groups.GroupFieldDescriptor).DisplayName
                                    Else
                                        GroupDisplayName = CType(CurrentSortCriteria.Property, Act.Framework.Groups.GroupFieldDescriptor).Alias
                                    End If

                                    'Specify Primary Key AS [Entity Name]+[Entity NAME]ID]
                                    'NOTE:::::::: EntityName vs HostTableName... the EntityName is Generic, need to have specific that is table related..EX Contact vs. Contact_Contact

                                    Dim SortValue As String = ConvertDataMemberForOLEDB2("GROUP " & GroupDisplayName, CType(CurrentSortCriteria.Property, GroupFieldDescriptor), False)
                                    If SortValue <> String.Empty Then SelectString += "," & SortValue & " AS [GROUP " & GroupDisplayName & "]"
                                Next
                            End If

                        ' Opportunities read CurrentOpportunities and cast to the general
                        ' MutableEntityFieldDescriptor, not to a type made for opportunities.
                        Case ACTTableName.OPPORTUNITY
                            If Not HostApplication.ApplicationState.CurrentOpportunities.SortCriteria Is Nothing Then
                                For Each CurrentSortCriteria As Act.Shared.Collections.SortCriteria In HostApplication.ApplicationState.CurrentOpportunities.SortCriteria
                                    Dim OpportunityDisplayName As String = String.Empty
                                    If CType(CurrentSortCriteria.Property, MutableEntityFieldDescriptor).Alias Is Nothing Then
                                        OpportunityDisplayName = CType(CurrentSortCriteria.Property, MutableEntityFieldDescriptor).DisplayName
                                    Else
                                        OpportunityDisplayName = CType(CurrentSortCriteria.Property, MutableEntityFieldDescriptor).Alias
                                    End If

                                    'Specify Primary Key AS [Entity Name]+[Entity NAME]ID]
                                    'NOTE:::::::: EntityName vs HostTableName... the EntityName is Generic, need to have specific that is table related..EX Contact vs. Contact_Contact

                                    Dim SortValue As String = ConvertDataMemberForOLEDB2("OPPORTUNITY " & OpportunityDisplayName, CType(CurrentSortCriteria.Property, MutableEntityFieldDescriptor), False)
                                    ' The alias has the form [OPPORTUNITY name], using the alias
                                    ' or the display name chosen above.
                                    If SortValue <> String.Empty Then SelectString += "," & SortValue & " AS [OPPORTUNITY " & OpportunityDisplayName & "]"
                                Next
                            End If
#End Region
                    End Select
                End If

                'Add ReportFields from SubEntities Lists, such as Child Company Layout
                ' EX: [CONTACT Title]= [CONTACT].[Title] AS [CONTACT Title]
                For CurrentColumn As Integer = 0 To usrGridExGeneric.GridEX.RootTable.Columns.Count - 1
                    ' Columns are read by display position, so the selected columns follow the
                    ' order the user sees in the grid, not the order of the column collection.
                    Dim columnDataMember = usrGridExGeneric.GridEX.RootTable.Columns.GetColumnInPosition(CurrentColumn)
                    ' Hidden columns add nothing to the query.
                    If columnDataMember.Visible Then
                        ' Note, history and contact-to-contact columns are converted even when Tag
                        ' is Nothing. Other tables require a Tag before any conversion is tried.
                        Select Case HostTableName
                            ' Add sql for current entity
                            Case _
                                ACTTableName.NOTE, _
                                ACTTableName.HISTORY, _
                                ACTTableName.CONTACT_CONTACT
                                ' Get value
                                Dim value = ConvertDataMemberForOLEDB2(columnDataMember.DataMember, columnDataMember.Tag, False)
                                ' An empty conversion result means the column has no SQL
                                ' expression, so it is skipped.
                                If value <> String.Empty Then

                                    ' Contact-to-contact queries refer to the related contact
                                    ' through the CONTACT_1 alias, the same alias the
                                    ' private-record filter uses in the WHERE builder.
                                    If HostTableName = ACTTableName.CONTACT_CONTACT Then
                                        ' Example: "[CONTACT].[Title]" becomes
                                        ' "[CONTACT_1].[Title]". Only bracketed column references
                                        ' that start with [CONTACT].[ are changed.
                                        value = value.Replace("[CONTACT].[", "[CONTACT_1].[")
                                    End If
                                    ' Check to make sure entity exists
                                    If columnDataMember.DataMember.ToUpper().StartsWith(JoinTableName.ToUpper() & " ") Or _
                                       columnDataMember.DataMember.ToUpper().StartsWith(EntityName.ToUpper() & " ") Then

                                        ' Add to sql statement if column has not already been added
                                        Dim value2 = value & " AS [" & columnDataMember.DataMember & "]"
                                        ' The duplicate test is a case-insensitive substring
                                        ' search over the whole select text. A column whose
                                        ' expression-and-alias text is already there is skipped,
                                        ' even when it was added by the sort block.
                                        If Not (SelectString.ToUpper().Contains(value2.ToUpper())) Then
                                            SelectString += ", " & value & " AS [" & columnDataMember.DataMember & "]"
                                        End If

                                    End If
                                End If
                                ' Add sql statement for external entity
                            Case Else
                                ' Has entity been set in datamember (tag)
                                If Not (columnDataMember.Tag Is Nothing) Then
                                    ' Check to make sure entity exists
                                    If columnDataMember.DataMember.ToUpper().StartsWith(EntityName.ToUpper() & " ") Or _
                                       columnDataMember.DataMember.ToUpper().StartsWith(JoinTableName.ToUpper() & " ") Then
                                        ' Conversion uses the column's Tag as its field
                                        ' information, which is why the Tag is checked first.
                                        Dim value = ConvertDataMemberForOLEDB2(columnDataMember.DataMember, columnDataMember.Tag, False)
                                        If value <> String.Empty Then
                                            ' The text built here is used only for the duplicate
                                            ' test. The text that gets appended is always built
                                            ' from value and the DataMember.
                                            Dim value2 = value & " AS [" & columnDataMember.DataMember & "]"

                                            ' Fix issue with contact columns having the same name when clicking on params
                                            If columnDataMember.DataMember = "CONTACT Contacts - All" Or _
                                               columnDataMember.DataMember = "CONTACT Contacts - No Users" Or _
                                               columnDataMember.DataMember = "CONTACT Contacts - User Only" Then
                                                ' These three contact-list columns are checked
                                                ' against one shared text. If [CONTACT].[CONTACT] AS
                                                ' [CONTACT CONTACT] is already in the select, all
                                                ' three are skipped; otherwise each is added under
                                                ' its own alias.
                                                value2 = "[CONTACT].[CONTACT] AS [CONTACT CONTACT]"
                                            End If
                                            ' The check is again a case-insensitive substring
                                            ' search over the whole select text built so far.
                                            If Not (SelectString.ToUpper().Contains(value2.ToUpper())) Then
                                                SelectString += ", " & value & " AS [" & columnDataMember.DataMember & "]"
                                            End If
                                        End If
                                    End If

                                End If
                        End Select
                    End If
                Next

                ' Normal exit: the key column followed by any sort and grid columns, with no FROM
                ' clause.
                Return SelectString

            Catch ex As Exception
                ' The error is logged, then execution falls through to return whatever select text
                ' was built before the failure.
                LogError.Write(ex, "SQLSelectStringfromGridEx")
            End Try

            Return SelectString
        End Get
    End Property
    'Where Statments Consisit of 3 Parts
    '1) Date Picker 1, Date Picker 2
    '2) Disabled Items in the AvailableUsersPanel
    '3) Custom1 Panel
    Public Property SQLWhereStringfromFindForm() As String
        Get
            ' Holds a WHERE fragment given by the find form. GetSQLWhereStringfromFilterPanels
            ' appends it once and then clears it, so each assignment affects only the next filter
            ' build.
            Return _SQLCurrentWherefromFindForm
        End Get
        Set(ByVal value As String)
            ' The text is stored as given and later joined with AND, so it must already be a valid
            ' condition.
            _SQLCurrentWherefromFindForm = value
        End Set
    End Property

    ''' <summary>
    ''' Builds the full WHERE condition, without the WHERE keyword, from the filter panels. Each
    ''' part is added with AND, or with no joiner when the text is still empty. Unlike the SELECT
    ''' builder, any exception makes the whole result an empty string, which means no filtering at
    ''' all.
    ''' </summary>
    Friend Function GetSQLWhereStringfromFilterPanels() As String

        ' Date conditions come first, from GetDateWhereStringFromUI. Its text may be empty.
        Try

            'Primary Fields PLUS Ceated HistoryType Main Data
            Dim CurrentState_GridEX_WhereString As String = String.Empty
            'Add Main From/To DateBoxes to SQL Statement
            CurrentState_GridEX_WhereString += GetDateWhereStringFromUI()

            'Select All Filter Introduces In Tree
            For Each CurrentRow As DataRow In Me.oDSYesNo.Tables("Rules").Rows
                'Only Select All Filter Items that are Checked
                If Not CurrentRow("Key") = "ShowDistinct" Then
                    ' Only unchecked rules add a condition, which excludes matching rows; checked
                    ' rules add nothing. The ShowDistinct key is skipped because it is not a row
                    ' filter.
                    If CurrentRow("isEnabled") = False Then 'IF 1
                        '---FOR MULTIPLE DATASOURCES - ACTOLEDB1 and ACTOLEDB2 - NOT EXTERNAL CONTACTS use DBAAdd function to determine changes to ACTOELDB1 vs ACTOLEDB2 if needed
                        Select Case EntityDataMode
                            Case GallanexEnumorators.EntityDataMode.External
                                ' An unchecked rule in External mode throws. The catch below then
                                ' turns the whole WHERE result into an empty string.
                                Throw New Exception("GetSQLWhereStringfromFilterPanels: ACTOLEDB1 -Not supported at this time.")

                            ' Standard mode builds its exclusion conditions according to the host
                            ' table.
                            Case GallanexEnumorators.EntityDataMode.Standard
                                ' Note, history, custom sub-entity and contact-to-contact tables
                                ' are handled; any other table with an unchecked rule throws.
                                Select Case HostTableName
                                    ' For notes and history, only the PRIVATE key is understood;
                                    ' other unchecked keys are ignored.
                                    Case ACTTableName.NOTE, ACTTableName.HISTORY
                                        Select Case CurrentRow("Key").ToString.ToUpper
                                            ' Example: EntityName "History" gives
                                            ' ([History].PRIVATE != 'YES'), so unchecking Private
                                            ' hides private records.
                                            Case "PRIVATE"
                                                CurrentState_GridEX_WhereString += IIf(CurrentState_GridEX_WhereString = String.Empty, "", " AND ") & "([" & EntityName & "].PRIVATE != 'YES')"
                                        End Select


                                    ' Custom sub-entity rules are looked up as field descriptors
                                    ' by their key text, so any unchecked field can be excluded,
                                    ' not just PRIVATE.
                                    Case ACTTableName.CustomEntities4, ACTTableName.CustomEntities8, ACTTableName.CustomEntities9, ACTTableName.CustomEntities10, ACTTableName.CustomEntities11, ACTTableName.CustomEntities13, ACTTableName.CustomEntities14, ACTTableName.CustomEntities15, ACTTableName.CustomEntities20, ACTTableName.CustomEntities30, ACTTableName.CustomEntities60, _
                ACTTableName.CustomEntities61, ACTTableName.CustomEntities62, ACTTableName.CustomEntities63, ACTTableName.CustomEntities64, ACTTableName.CustomEntities65
                                        ' Get the field descriptor using from the datatable text
                                        Dim FieldDescriptor As CustomEntityFieldDescriptor = _
                                          GetFieldDescriptorByANYString(CurrentRow.Item("Key"), _
                                                                        EntityManager)

                                        ' A key with no matching descriptor adds no condition.
                                        If Not (FieldDescriptor Is Nothing) Then

                                            ' Use mutable field descriptor to get report column name on entity
                                            ' and use that for search..
                                            Dim ReportColumnName As String = _
                                              CType(FieldDescriptor, MutableEntityFieldDescriptor). _
                                                DisplayName

                                            ' A key of PRIVATE is compared with 'YES' and any
                                            ' other key with '1'. For example, an unchecked field
                                            ' whose display name is "Done" gives ([Entity].[Done]
                                            ' != '1').
                                            CurrentState_GridEX_WhereString += _
                                              IIf(CurrentState_GridEX_WhereString = String.Empty, "", " AND ") & _
                                              "([" & EntityName & "].[" & ReportColumnName & "] != " & _
                                              IIf(CurrentRow("Key").ToString.ToUpper = "PRIVATE", "'YES'", "'1'") & ")"
                                        End If
                                    ' Contact-to-contact rows are filtered on the related contact,
                                    ' aliased CONTACT_1 as in the SELECT builder.
                                    Case ACTTableName.CONTACT_CONTACT
                                        Select Case CurrentRow("Key").ToString.ToUpper
                                            Case "PRIVATE"
                                                ' Gives ([CONTACT_1].PRIVATE != 'YES').
                                                CurrentState_GridEX_WhereString += IIf(CurrentState_GridEX_WhereString = String.Empty, "", " AND ") & "([CONTACT_1].PRIVATE != 'YES')"
                                        End Select

                                    Case Else
                                        ' Reached only when an unchecked rule exists. The
                                        ' exception makes the whole method return an empty string.
                                        Throw New Exception("GetSQLWhereStringfromFilterPanels Error: DatabasesType is not supported. Type=" & HostTableName.ToString)
                                End Select
                            ' Any other data mode adds nothing for this rule.
                            Case Else
                        End Select
                    Else
                        'Not Added to SQL Statement if Item is Checked
                    End If
                End If
            Next

            ' Add all users with record manager and creator
            Dim sb As String = String.Empty
            ' Users are filtered only when the selected count differs from the number of user
            ' rows. When every user is selected, no user condition is added.
            If GridEX_AvailUsersSelectedCount() <> oDSUsers.Tables("Rules").Rows.Count Then
                ' Each enabled user row adds one equality test, and the tests are joined with OR.
                For Each CurrentRow As DataRow In Me.oDSUsers.Tables("Rules").Rows
                    ' Disabled users are left out of the OR list, which excludes their records.
                    If CurrentRow("isEnabled") = True Then
                        ' Contact-to-contact rows are matched by RECORD_CREATOR; every other table
                        ' is matched by RECORD_MANAGER.
                        If HostTableName = ACTTableName.CONTACT_CONTACT Then
                            ' Single quotes in the user value are doubled before it is placed in
                            ' the literal. For example, a'b becomes 'a''b'.
                            sb += IIf(sb = String.Empty, "", " OR ") & " [" & EntityName & "].[RECORD_CREATOR] = '" & CurrentRow("Column2").replace("'", "''") & "'"
                        Else
                            ' Same form as above, on the RECORD_MANAGER column.
                            sb += IIf(sb = String.Empty, "", " OR ") & " [" & EntityName & "].[RECORD_MANAGER] = '" & CurrentRow("Column2").replace("'", "''") & "'"
                        End If

                    End If
                Next

            End If
            ' The OR list is wrapped in parentheses so that it binds as one unit when joined with
            ' AND. If the counts differ but no row is enabled, the list is empty and no user
            ' condition is added.
            If sb <> String.Empty Then
                ' When the user list is the first condition, it is placed at the start with no
                ' leading AND.
                If CurrentState_GridEX_WhereString = String.Empty Then
                    CurrentState_GridEX_WhereString = "  (" & sb & ") "
                Else
                    CurrentState_GridEX_WhereString += " AND (" & sb & ") "
                End If
            End If

            'ALL Other Filter otems such as Types, Custom, State, History Totals
            Dim sC1 As String = String.Empty
            ' The Custom1 panel returns an OR list of equality tests, or an empty string when the
            ' panel is not active or not filtering.
            sC1 = GetSQLWhereStringfromCustomPanel1()
            ' An empty Custom1 result adds nothing.
            If sC1 <> String.Empty Then
                'Only Add Data Is Something has Changed...

                If CurrentState_GridEX_WhereString = String.Empty Then
                    ' Parentheses keep the panel's OR terms from mixing with the surrounding AND
                    ' terms.
                    CurrentState_GridEX_WhereString = " (" & sC1 & ") "
                Else
                    ' Otherwise the parenthesised panel condition is added after AND.
                    CurrentState_GridEX_WhereString += " AND (" & sC1 & ") "
                End If

            End If

            'Add From Find Form if Applied
            If SQLWhereStringfromFindForm IsNot String.Empty Then
                ' The find-form text is added without parentheses, so it is joined exactly as it
                ' was given.
                If CurrentState_GridEX_WhereString = String.Empty Then
                    'ONLY VALUES WHEN SETTING GRIDEX Via FORM
                    CurrentState_GridEX_WhereString += " " & Me.SQLWhereStringfromFindForm
                Else
                    'ONLY VALUES WHEN SETTING GRIDEX Via FORM
                    CurrentState_GridEX_WhereString += " AND " & Me.SQLWhereStringfromFindForm
                End If
                ' Clearing the value here makes the find-form condition apply to a single build;
                ' the next call will not include it.
                Me.SQLWhereStringfromFindForm = String.Empty
            End If

            'RETURN VALUES
            Return CurrentState_GridEX_WhereString

        Catch ex As Exception
            ' Logs the error; the partial condition is dropped.
            LogError.Write(ex, "GetSQLWhereStringfromFilterPanels")
        End Try

        ' Reached only after an exception. An empty result means the query has no filter.
        Return String.Empty
    End Function

    ''' <summary>
    ''' Builds the Custom1 panel condition. It returns an empty string when the panel is not active,
    ''' when every row is selected, or on any error. Otherwise it finds the stored field's column
    ''' name and type for the host table and joins one equality test per enabled row with OR.
    ''' </summary>
    Friend Function GetSQLWhereStringfromCustomPanel1() As String

        ' Any failure below, including a missing preference value or a failed lookup, ends in the
        ' empty return at the bottom.
        Try
            ' An inactive panel adds no condition, so the caller gets an empty string.
            If GridEX_Custom1SelectedIsActive() Then

                ' Get the report name for the current sort criteria
                Dim CurrentState_GridEX_WhereString As String = String.Empty
                ' The chosen field name is read from preferences under a key built from
                ' EntityName. For example, "Contact" gives
                ' "Contact.Filter.CurrentCustom1FieldName".
                Dim ColumnName As String = Me.PreferencesEntity.GetValue(Me.EntityName & ".Filter.CurrentCustom1FieldName")
                ' Stays empty if no descriptor is found for tables that have no fallback.
                Dim ReportColumnName As String = String.Empty
                ' Defaults to String, so tables without a descriptor compare the field as text.
                Dim sortActFieldType As FieldDataType = FieldDataType.String

                ' Each branch turns the stored field name into a column name and a field type for
                ' the query.
                Select Case HostTableName

                    ' Companies look up a CompanyFieldDescriptor by the stored name.
                    Case ACTTableName.COMPANY ' Companies
                        Dim fieldDescriptor As CompanyFieldDescriptor = GetCompanyFieldDescriptorByANY(ColumnName, HostFramework)
                        If Not (fieldDescriptor Is Nothing) Then
                            ' The alias, or the display name when no alias is set, is the column
                            ' name used in the query. If no descriptor is found, ReportColumnName
                            ' stays empty.
                            ReportColumnName = If(String.IsNullOrEmpty(fieldDescriptor.Alias), fieldDescriptor.DisplayName, fieldDescriptor.Alias)
                            ' The field type is passed to ConvertDataMemberForOLEDB2 so the
                            ' comparison matches how the field is stored.
                            sortActFieldType = fieldDescriptor.ACTFieldType
                        End If

                    ' Contacts use the same rule: the alias when one is set, else the display
                    ' name.
                    Case ACTTableName.CONTACT ' Contacts
                        ' Looks up the contact field descriptor by the stored name.
                        Dim fieldDescriptor As ContactFieldDescriptor = GetContactFieldDescriptorByANY(ColumnName, HostFramework)
                        ' No descriptor leaves the column name empty and the type as String.
                        If Not (fieldDescriptor Is Nothing) Then
                            ReportColumnName = If(String.IsNullOrEmpty(fieldDescriptor.Alias), fieldDescriptor.DisplayName, fieldDescriptor.Alias)
                            sortActFieldType = fieldDescriptor.ACTFieldType
                        End If

                    ' Contact-to-contact rows use contact field descriptors, but unlike the other
                    ' descriptor branches they have a fallback.
                    Case ACTTableName.CONTACT_CONTACT 'Contact Based
                        Dim fieldDescriptor As ContactFieldDescriptor = GetContactFieldDescriptorByANY(ColumnName, HostFramework)
                        If Not (fieldDescriptor Is Nothing) Then
                            ReportColumnName = If(String.IsNullOrEmpty(fieldDescriptor.Alias), fieldDescriptor.DisplayName, fieldDescriptor.Alias)
                            sortActFieldType = fieldDescriptor.ACTFieldType
                        Else
                            ' With no descriptor, the stored name is used unchanged as a text
                            ' column, so the filter still produces a condition.
                            ReportColumnName = ColumnName
                            sortActFieldType = FieldDataType.String
                        End If

                    ' Custom sub-entity fields are looked up through the EntityManager rather than
                    ' the framework.
                    Case ACTTableName.CustomEntities4, ACTTableName.CustomEntities8, ACTTableName.CustomEntities9, ACTTableName.CustomEntities10, ACTTableName.CustomEntities11, ACTTableName.CustomEntities13, ACTTableName.CustomEntities14, ACTTableName.CustomEntities15, ACTTableName.CustomEntities20, ACTTableName.CustomEntities30, ACTTableName.CustomEntities60, _
                ACTTableName.CustomEntities61, ACTTableName.CustomEntities62, ACTTableName.CustomEntities63, ACTTableName.CustomEntities64, ACTTableName.CustomEntities65
                        ' Custom Sub Entity
                        Dim fieldDescriptor As CustomEntityFieldDescriptor = GetFieldDescriptorByANYString(ColumnName, EntityManager)
                        ' No descriptor leaves the column name empty.
                        If Not (fieldDescriptor Is Nothing) Then
                            ReportColumnName = If(String.IsNullOrEmpty(fieldDescriptor.Alias), fieldDescriptor.DisplayName, fieldDescriptor.Alias)
                            sortActFieldType = fieldDescriptor.ACTFieldType
                        End If

                    ' Groups use the same alias-or-display-name rule.
                    Case ACTTableName.GROUP ' Groups
                        Dim fieldDescriptor As GroupFieldDescriptor = GetGroupFieldDescriptorByANY(ColumnName, HostFramework)
                        If Not (fieldDescriptor Is Nothing) Then
                            ReportColumnName = If(String.IsNullOrEmpty(fieldDescriptor.Alias), fieldDescriptor.DisplayName, fieldDescriptor.Alias)
                            sortActFieldType = fieldDescriptor.ACTFieldType
                        End If

                    ' History maps panel labels to database columns. For example, "Created By"
                    ' becomes RECORD_CREATOR and "Types" becomes HISTORY_TYPE.
                    Case ACTTableName.HISTORY
                        ' The match ignores case. "HAS ATTACHMENTS" and any unknown label pass
                        ' through unchanged.
                        Select Case ColumnName.ToUpper
                            Case "TYPES"
                                ReportColumnName = "HISTORY_TYPE"
                            Case "CREATED BY"
                                ReportColumnName = "RECORD_CREATOR"
                            Case "EDITED BY"
                                ReportColumnName = "LAST_EDITED_BY"
                            Case "PRIVATE"
                                ReportColumnName = "PRIVATE"
                            Case "HAS ATTACHMENTS"
                                ReportColumnName = ColumnName
                            Case Else
                                ReportColumnName = ColumnName
                        End Select
                        ' Every history filter is compared as a string.
                        sortActFieldType = FieldDataType.String

                    ' Notes use the same label mapping as history, except that Types becomes
                    ' NOTE_TYPE.
                    Case ACTTableName.NOTE
                        Select Case ColumnName.ToUpper
                            Case "TYPES"
                                ReportColumnName = "NOTE_TYPE"
                            Case "CREATED BY"
                                ReportColumnName = "RECORD_CREATOR"
                            Case "EDITED BY"
                                ReportColumnName = "LAST_EDITED_BY"
                            Case "PRIVATE"
                                ReportColumnName = "PRIVATE"
                            Case "HAS ATTACHMENTS"
                                ReportColumnName = ColumnName
                            Case Else
                                ReportColumnName = ColumnName
                        End Select
                        ' Every note filter is compared as a string.
                        sortActFieldType = FieldDataType.String

                    ' Opportunities use the descriptor's ColumnName rather than its alias or
                    ' display name.
                    Case ACTTableName.OPPORTUNITY ' Opportunities
                        ' The lookup takes the framework first and the name second, the reverse of
                        ' the other lookup helpers.
                        Dim fieldDescriptor As MutableEntityFieldDescriptor = GetOpportunityFieldDescriptorByANYMutable(HostFramework, ColumnName)
                        If Not (fieldDescriptor Is Nothing) Then
                            ReportColumnName = fieldDescriptor.ColumnName
                            sortActFieldType = fieldDescriptor.ACTFieldType
                        End If
                End Select

                'Add the values to the SQL String, Filter Items From Custom1 Area
                If GridEX_Custom1SelectedCount() <> oDSCustom1.Tables("Rules").Rows.Count Then

                    ' Reached only when some rows are deselected; with every row selected the
                    ' result is an empty string. Only enabled rows add terms.
                    For Each CurrentRow As DataRow In Me.oDSCustom1.Tables("Rules").Rows
                        If CurrentRow("isEnabled") = True Then
                            ' Example: EntityName "Note", column NOTE_TYPE, with "Call" and
                            ' "Meeting" enabled, gives <expr> = 'Call' OR <expr> = 'Meeting'. Here
                            ' <expr> is the conversion of "Note NOTE_TYPE", and quotes in each
                            ' value are doubled.
                            CurrentState_GridEX_WhereString += _
                              IIf(CurrentState_GridEX_WhereString = String.Empty, "", " OR ") & _
                              " " & ConvertDataMemberForOLEDB2(Me.EntityName & " " & ReportColumnName, sortActFieldType, False) & _
                              " = '" & CurrentRow("Column2").replace("'", "''") & "'"
                        End If
                    Next
                End If

                'extra filter items
                Return CurrentState_GridEX_WhereString

            End If
        Catch ex As Exception
            ' Logs the error under this method's name; the caller then gets an empty string.
            LogError.Write(ex, "GetSQLWhereStringfromCustomPanel1")
        End Try

        ' Reached when the panel is inactive or after an exception. The caller then adds no
        ' Custom1 condition.
        Return String.Empty
    End Function
#End Region



End Class
