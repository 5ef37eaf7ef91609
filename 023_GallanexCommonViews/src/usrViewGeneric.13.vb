' Builds the SQL WHERE text that limits the generic entity grid. It combines a date-range clause,
' exclusions for private and completed records, the selected users, the checked pick-list values
' and a one-shot clause from the find form. GetWhereStringfromFilterPanels is the entry point. It
' calls GetDateWhereStringFromDateSelector first, adds clauses chosen by HostTableName, then calls
' GetSQLWhereStringfromPickListPanel once for each custom pick-list grid. Separate pieces are
' joined with AND, while choices inside one piece (users, checked values) are joined with OR
' inside parentheses. Settings come from Preferences and PreferencesEntity, and any exception is
' logged and yields an empty string.
Imports Janus.Windows.GridEX
Imports Janus.Windows.UI.Dock
Imports Gallanex.Common.Reporting
Imports Act.Framework.MutableEntities
Imports Act.Framework.Database
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.Data
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.Groups
Imports Gallanex.Common.Classes.Opportunities
Imports Gallanex.Common.Classes.Companies
Imports Gallanex.Common.Classes.Contacts
Imports Gallanex.Common.GridEx
Imports Gallanex.UI.Mail
Imports Gallanex.Common.UI


Partial Public Class usrViewGeneric
    Inherits UserControl

#Region "           Public/Private Properties               "



    ''' <summary>
    ''' Holds a WHERE fragment handed over by the find form. GetWhereStringfromFilterPanels reads it
    ''' and resets it to empty once it has been appended, so it affects only the next grid load.
    ''' </summary>
    Public Property SQLWhereStringfromFindForm() As String
        Get
            Return _SQLCurrentWherefromFindForm
        End Get
        Set(ByVal value As String)
            _SQLCurrentWherefromFindForm = value
        End Set
    End Property

#End Region

#Region "   WhereString Methods             "

    ''' <summary>
    ''' Returns the full WHERE text without the word WHERE, or an empty string when no filter
    ''' applies or when an error occurs. The order of the pieces is fixed: date first, then
    ''' table-specific private and completed exclusions, then users, then the two pick-list panels,
    ''' then the find-form clause.
    ''' </summary>
    Friend Function GetWhereStringfromFilterPanels() As String
        Try
            Dim iGridExCurRow As Integer = usrGridExGeneric.GridEX.Row
            Dim iGridExFirstRow As Integer = usrGridExGeneric.GridEX.FirstRow

            Dim sWhere As String = String.Empty
            Dim sWhereCustomField1 As String = String.Empty
            Dim sWhereCustomField2 As String = String.Empty
            Dim sWhereDateField As String = String.Empty
            ''Assign Date Field 
            sWhere = sWhere & GetDateWhereStringFromDateSelector()

            ' Table-specific clauses are added only while the framework is logged on; otherwise
            ' only the date result (already empty when logged off) and the later clauses are used.
            If HostFramework.IsLoggedOn Then
                ' Only add this for the main entities, and not custom SubEntities. 
                Select Case EntityDataMode
                    ' ACTOLEDB1 mode always throws here, so the catch logs it and the whole method
                    ' returns an empty string.
                    Case GallanexEnumorators.EntityDataMode.ACTOLEDB1
                        ' If you get this error ensure the data entity table on the PivotGrid is set alling with the SelectCommand from the DataSource
                        Throw New Exception("GetSQLWhereStringfromFilterPanels: ACTOLEDB1 -Not supported at this time.")
                    Case GallanexEnumorators.EntityDataMode.ACTOLEDB2
                        ' Not usre if this is needed bu twe have a method tat callks it from many locations, so here is just a shortcut.
                        Select Case HostTableName

                            ' Notes and history share the same rule: unless the preference for
                            ' this view and tab is the text "TRUE", rows whose PRIVATE column is
                            ' 'YES' are excluded.
                            Case ACTTableName.eJournalEntryInformation, ACTTableName.eNoteInformation
                                ' Are we going to show Private?
                                If Preferences.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Show.Private") = "TRUE" Then
                                    ' We do not have a filter on it, so show private items. 
                                Else
                                    ' Filter out private items. 
                                    sWhere = sWhere & IIf(sWhere = String.Empty, "", " AND ").ToString & "([" & EntityName & "].PRIVATE != 'YES')"
                                End If
                            ' Activities can add two clauses. For example, with both preferences
                            ' unset the result so far becomes "... AND ([entity].PRIVATE != 'YES')
                            ' AND (ACTIVITY.CLEARED = 'No')".
                            Case ACTTableName.eActivityInformation

                                ' Are we going to show Private?
                                If Preferences.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Show.Private") = "TRUE" Then
                                    ' We do not have a filter on it, so show private items. 
                                Else
                                    ' Filter out private items. 
                                    sWhere = sWhere & IIf(sWhere = String.Empty, "", " AND ").ToString & "([" & EntityName & "].PRIVATE != 'YES')"
                                End If


                                ' Are we going to show Completed?
                                If Preferences.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Show.Completed") = "TRUE" Then
                                    ' We do not have a filter on it, so show completed items. 
                                Else
                                    ' Filter out completed items. 
                                    sWhere = sWhere & IIf(sWhere = String.Empty, "", " AND ").ToString & "(ACTIVITY.CLEARED = 'No')"
                                End If

                            ' These table types, like eSalesInformation and eDetailsFields below,
                            ' add no private or completed clause.
                            Case ACTTableName.eOpportunitiesInformation
                            Case ACTTableName.eConactInformation
                            Case ACTTableName.eCompanyInformation
                            Case ACTTableName.eGroupInformation
                            Case ACTTableName.eCustomSubEntityInformation
                                ' Custom sub-entities have no fixed PRIVATE column, so the field
                                ' is looked up by name in the entity manager; if no such field
                                ' exists, no private filter is added.
                                Dim oField As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByANYString("PRIVATE", EntityManager)
                                If oField Is Nothing Then
                                Else
                                    ' The descriptor's display name is used as the bracketed
                                    ' column name, and the private value compared here is 'Yes',
                                    ' unlike the 'YES' used for the built-in tables.
                                    Dim sFieldName As String = oField.DisplayName
                                    ' Are we going to show Private?
                                    If Preferences.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Show.Private") = "TRUE" Then
                                        ' We do not have a filter on it, so show private items. 
                                    Else
                                        ' Filter out private items. 
                                        sWhere = sWhere & IIf(sWhere = String.Empty, "", " AND ").ToString & "([" & EntityName & "].[" & sFieldName & "] != 'Yes')"
                                    End If
                                End If

                                ' The same lookup is repeated for a field named "Completed",
                                ' reusing oField.
                                oField = Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByANYString("Completed", EntityManager)
                                If oField Is Nothing Then
                                Else
                                    Dim sFieldName As String = oField.DisplayName
                                    ' Are we going to show Completed?
                                    If Preferences.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Show.Completed") = "TRUE" Then
                                        ' We do not have a filter on it, so show completed items. 
                                    Else
                                        ' Filter out completed items. 
                                        Select Case oField.ACTFieldType
                                            ' A text Completed field is compared with 'Yes'; any
                                            ' other type is compared with the number 1. For
                                            ' example, a yes/no field gives "([entity].[Completed]
                                            ' != 1)".
                                            Case FieldDataType.Text
                                                sWhere = sWhere & IIf(sWhere = String.Empty, "", " AND ").ToString & "([" & EntityName & "].[" & sFieldName & "] != 'Yes')"
                                            Case Else
                                                sWhere = sWhere & IIf(sWhere = String.Empty, "", " AND ").ToString & "([" & EntityName & "].[" & sFieldName & "] != 1)"
                                        End Select
                                    End If
                                End If
                            ' Contact address rows check privacy on the CONTACT_1 alias instead of
                            ' EntityName.
                            Case ACTTableName.eContactAddress
                                ' Are we going to show Private?
                                If Preferences.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Show.Private") = "TRUE" Then
                                    ' We do not have a filter on it, so show private items. 
                                Else
                                    ' Filter out private items. 

                                    sWhere = sWhere & IIf(sWhere = String.Empty, "", " AND ").ToString & "([CONTACT_1].PRIVATE != 'YES')"
                                End If
                            Case ACTTableName.eSalesInformation

                            Case ACTTableName.eDetailsFields
                            Case ACTTableName.eNotePadInformation
                                ' For the notepad table the clause is replaced outright rather
                                ' than appended, so the date clause is dropped. The early return
                                ' also skips the user, pick-list and find-form filters, and only
                                ' the current contact's secondary contacts remain.
                                sWhere = " (SECONDARY_CONTACT.CONTACTID = '" & HostApplication.ApplicationState.CurrentContact.ID.ToString & "')"
                                Return sWhere
                            Case Else
                                ' Unlisted table types throw, which the catch turns into an empty
                                ' result.
                                Throw New Exception("GetSQLWhereStringfromFilterPanels Error: DatabasesType is not supported. Type=" & HostTableName.ToString)
                        End Select

                End Select
            End If



            Dim sWhereUsers As String = String.Empty
            Dim iAryCount As Integer
            ' The count of all possible users depends on the same preference: the AryUsers list
            ' when only active users are shown, otherwise every row of the "Rules" table.
            If Preferences.GetValue("Calendar.OnlyActiveUsers") = "TRUE" Then
                iAryCount = AryUsers.Count
            Else
                iAryCount = dsAvailableUsers.Tables("Rules").Rows.Count
            End If

            ' Flag for Active users only. 
            Dim bOnlyShowActiveUsers As Boolean = False
            ' The preference is read a second time to decide whether each checked user must also
            ' be enabled in the framework.
            If Preferences.GetValue("Calendar.OnlyActiveUsers") = "TRUE" Then bOnlyShowActiveUsers = True

            ' A user clause is built only when the number of selected users differs from the full
            ' count. For example, 5 of 5 selected means no user restriction, while 3 of 5 produces
            ' three OR terms.
            If GridEX_AvailUsersSelectedCount() <> iAryCount Then
                For Each oRow As DataRow In dsAvailableUsers.Tables("Rules").Rows
                    ' Only rows marked isEnabled add a term.
                    If CBool(oRow("isEnabled")) Then
                        Dim bSelectUsers As Boolean = False
                        If bOnlyShowActiveUsers Then
                            ' The Key column holds the user's Guid; disabled framework users are
                            ' skipped when only active users are wanted.
                            If HostFramework.Users.GetUser(New Guid(oRow("Key").ToString)).Status = Act.Framework.Users.Status.Enabled Then bSelectUsers = True
                        Else
                            bSelectUsers = True
                        End If

                        If bSelectUsers Then
                            If HostTableName = ACTTableName.eContactAddress Then
                                ' Each user name from Column2 has its single quotes doubled so it
                                ' stays a valid SQL literal. For example, O'Brien becomes
                                ' O''Brien. Which column is compared depends on the table; contact
                                ' addresses match the record creator.
                                sWhereUsers = sWhereUsers & IIf(sWhereUsers = String.Empty, "", " OR ").ToString & " [" & EntityName & "].[RECORD_CREATOR] = '" & oRow("Column2").ToString.Replace("'", "''") & "'"
                            ElseIf HostTableName = ACTTableName.eActivityInformation Then
                                ' Activities match a user who is either the organizer or the
                                ' attached contact, so each user term is itself an OR in
                                ' parentheses.
                                sWhereUsers = sWhereUsers & IIf(sWhereUsers = String.Empty, "", " OR ").ToString & " ( [" & EntityName & "].[ORGANIZER] = '" & oRow("Column2").ToString.Replace("'", "''") & "' OR " & "   [CONTACT].[CONTACT] = '" & oRow("Column2").ToString.Replace("'", "''") & "' ) "
                            ElseIf HostTableName = ACTTableName.eSalesInformation Then
                                ' Sales rows are matched on the opportunity's record manager
                                ' rather than the host entity's.
                                sWhereUsers = sWhereUsers & IIf(sWhereUsers = String.Empty, "", " OR ").ToString & " [OPPORTUNITY].[RECORD_MANAGER] = '" & oRow("Column2").ToString.Replace("'", "''") & "'"
                            Else
                                sWhereUsers = sWhereUsers & IIf(sWhereUsers = String.Empty, "", " OR ").ToString & " [" & EntityName & "].[RECORD_MANAGER] = '" & oRow("Column2").ToString.Replace("'", "''") & "'"
                            End If

                        End If
                    End If
                Next
            End If
            ' The OR-joined user terms are wrapped in parentheses so that the surrounding AND does
            ' not split them.
            If sWhereUsers <> String.Empty Then
                If sWhere = String.Empty Then
                    sWhere = "  (" & sWhereUsers & ") "
                Else
                    sWhere = sWhere & " AND (" & sWhereUsers & ") "
                End If

            End If
            ' If this is the Opportunity View, we need to ADD the where statment to limit the records.

            If EntityViewMode = GallanexEnumorators.EntityViewMode.eSuccessors Or EntityViewMode = GallanexEnumorators.EntityViewMode.eOpportunityProductLine Or UiPanelGroupBottom.Visible Then

                ' Pick-list and find-form filters are applied only in the successors or
                ' opportunity product-line views, or while the bottom filter panel is visible.
                Dim sWhereStringfromPickListPanel1 As String = String.Empty
                If GridEX_Custom1SelectedIsActive() Then

                    ' When every row in the first pick-list grid is selected, no clause is needed;
                    ' only a partial selection restricts the records. The field name comes from
                    ' the entity's saved Custom1 preference.
                    If GridEX_Custom1.RowCount <> GridEX_Custom1SelectedCount() Then
                        ' Filter box needs to be filtered. 'GridEX_Custom1, 
                        sWhereStringfromPickListPanel1 = GetSQLWhereStringfromPickListPanel(Preferences.GetValue(EntityName & ".Filter.CurrentCustom1FieldName"), GridEX_Custom1)
                    End If
                End If
                If sWhereStringfromPickListPanel1 <> String.Empty Then
                    If sWhere = String.Empty Then
                        sWhere = " (" & sWhereStringfromPickListPanel1 & ") "
                    Else
                        sWhere = sWhere & " AND (" & sWhereStringfromPickListPanel1 & ") "
                    End If
                End If
                Dim sWhereStringfromPickListPanel2 As String = String.Empty
                If GridEX_Custom2SelectedIsActive() Then

                    ' The second pick-list grid follows the same rule, using the Custom2
                    ' field-name preference.
                    If GridEX_Custom2.RowCount <> GridEX_Custom2SelectedCount() Then
                        ' Filter box needs to be filtered. 'GridEX_Custom2, 
                        sWhereStringfromPickListPanel2 = GetSQLWhereStringfromPickListPanel(Preferences.GetValue(EntityName & ".Filter.CurrentCustom2FieldName"), GridEX_Custom2)
                    End If
                End If
                If sWhereStringfromPickListPanel2 <> String.Empty Then
                    If sWhere = String.Empty Then
                        sWhere = " (" & sWhereStringfromPickListPanel2 & ") "
                    Else
                        sWhere = sWhere & " AND (" & sWhereStringfromPickListPanel2 & ") "
                    End If
                End If
                ' A non-empty find-form clause is appended as given, without added parentheses.
                If SQLWhereStringfromFindForm IsNot String.Empty Then
                    If sWhere = String.Empty Then
                        sWhere = sWhere & " " & SQLWhereStringfromFindForm
                    Else
                        sWhere = sWhere & " AND " & SQLWhereStringfromFindForm
                    End If
                    ' The property is cleared after use, so a later call without a new find-form
                    ' search does not apply it again.
                    SQLWhereStringfromFindForm = String.Empty
                End If
            End If


            Dim sWhereCustom As String = String.Empty
            If sWhereCustom <> String.Empty Then
                If sWhere = String.Empty Then
                    sWhere = "  (" & sWhereCustom & ") "
                Else
                    sWhere = sWhere & " AND (" & sWhereCustom & ") "
                End If
            End If

            Return sWhere

        Catch ex As Exception
            ' Errors are logged under the older method name, and the method falls through to
            ' return an empty string, so the grid loads unfiltered rather than with a partial
            ' clause.
            LogError.Write(ex, "GetSQLWhereStringfromFilterPanels")
        End Try
        Return String.Empty
    End Function

#Region "Get Pick List Panels"
    ''' <summary>
    ''' This methoid will go through the Custom Pick List, diesplay in the BOTTOM of the WCLP_Traking and determine what records to pull up on the grid. 
    ''' </summary>
    ''' <param name="sCustomField"></param>
    ''' <param name="GridEX"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function GetSQLWhereStringfromPickListPanel(ByVal sCustomField As String, ByVal GridEX As Janus.Windows.GridEX.GridEX) As String

        ' Turns the checked rows of a pick-list grid into OR-joined equality terms on the column
        ' behind sCustomField. It returns an empty string when no rows are checked, and an empty
        ' string when an error occurs.
        Try
            Dim sWhere As String = String.Empty
            Dim sField As String = String.Empty
            Dim ieDataType As FieldDataType = FieldDataType.Text
            Dim bIsProduct As Boolean = False

            ' The first step resolves the display name sCustomField to a column name and data
            ' type. A field's Alias is preferred over its ColumnName whenever the Alias is not
            ' Nothing.
            Select Case HostTableName
                Case ACTTableName.eCompanyInformation
                    Dim oField As Act.Framework.Companies.CompanyFieldDescriptor = Companies.GetCompanyFieldDescriptorByANY(sCustomField, HostFramework)
                    If oField Is Nothing Then
                        'No Valid Field
                    Else
                        If oField.Alias IsNot Nothing Then
                            sField = oField.Alias
                        Else
                            sField = oField.ColumnName
                        End If
                        ieDataType = oField.ACTFieldType
                    End If
                Case ACTTableName.eConactInformation

                    ' If no contact field matches, sField stays empty and ieDataType stays Text.
                    Dim oField As Act.Framework.Contacts.ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY(sCustomField, HostFramework)
                    If oField Is Nothing Then
                        'No Valid Field
                    Else
                        If oField.Alias IsNot Nothing Then
                            sField = oField.Alias
                        Else
                            sField = oField.ColumnName
                        End If
                        ieDataType = oField.ACTFieldType
                    End If
                    ' This code is to deal with the secondary database, which treats the fields differnetly than the primary (no real reason for this. 
                Case ACTTableName.eContactAddress
                    ' On contact addresses, an unknown name is used unchanged as the column name
                    ' and treated as text.
                    Dim oField As Act.Framework.Contacts.ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY(sCustomField, HostFramework)
                    If oField Is Nothing Then
                        sField = sCustomField
                        ieDataType = FieldDataType.Text
                    Else
                        If oField.Alias IsNot Nothing Then
                            sField = oField.Alias
                        Else
                            sField = oField.ColumnName
                        End If
                        ieDataType = oField.ACTFieldType
                    End If
                Case ACTTableName.eCustomSubEntityInformation
                    Dim oField As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByANYString(sCustomField, EntityManager)
                    If oField Is Nothing Then
                        'No Valid Field
                    Else
                        If oField.Alias IsNot Nothing Then
                            sField = oField.Alias
                        Else
                            sField = oField.ColumnName
                        End If
                        ieDataType = oField.ACTFieldType
                    End If
                Case ACTTableName.eGroupInformation
                    Dim oField As Act.Framework.Groups.GroupFieldDescriptor = Gallanex.Common.Classes.Groups.GetGroupFieldDescriptorByANY(sCustomField, HostFramework)
                    If oField Is Nothing Then
                        'No Valid Field
                    Else
                        If oField.Alias IsNot Nothing Then
                            sField = oField.Alias
                        Else
                            sField = oField.ColumnName
                        End If
                        ieDataType = oField.ACTFieldType
                    End If
                Case ACTTableName.eNoteInformation
                    ' Notes and journal entries map a few fixed labels, compared in upper case, to
                    ' their columns. For example, "Created By" becomes RECORD_CREATOR. Any other
                    ' label, including "Has Attachments", is used unchanged.
                    Select Case sCustomField.ToUpper
                        Case "TYPES" : sField = "HISTORY_TYPE"
                        Case "CREATED BY" : sField = "RECORD_CREATOR"
                        Case "EDITED BY" : sField = "LAST_EDITED_BY"
                        Case "PRIVATE" : sField = "PRIVATE"
                        Case "HAS ATTACHMENTS" : sField = sCustomField
                        Case Else
                            sField = sCustomField
                    End Select
                    ieDataType = FieldDataType.Text
                Case ACTTableName.eJournalEntryInformation
                    Select Case sCustomField.ToUpper
                        Case "TYPES" : sField = "NOTE_TYPE"
                        Case "CREATED BY" : sField = "RECORD_CREATOR"
                        Case "EDITED BY" : sField = "LAST_EDITED_BY"
                        Case "PRIVATE" : sField = "PRIVATE"
                        Case "HAS ATTACHMENTS" : sField = sCustomField
                        Case Else
                            sField = sCustomField
                    End Select

                    ieDataType = FieldDataType.Text
                Case ACTTableName.eActivityInformation
                    Select Case sCustomField.ToUpper
                        ' Activities map only the type and priority labels; any other label is
                        ' used unchanged, and every activity field is treated as text.
                        Case "ACTIVITY TYPES" : sField = "ACTIVITY_TYPE"
                        Case "ACTIVITY PRIORITIES" : sField = "PRIORITY"
                        Case Else
                            sField = sCustomField
                    End Select

                    ieDataType = FieldDataType.Text
                Case ACTTableName.eOpportunitiesInformation, ACTTableName.eSalesInformation
                    ' Loop through the Opportunities and see if the sCustom Field is a product, if it is then ignore rest of sql code. 
                    Dim oField As Act.Framework.MutableEntities.MutableEntityFieldDescriptor = Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, sCustomField)
                    ' When the name is an opportunity field, its STATUSNUM column is compared as
                    ' STATUS instead.
                    If oField IsNot Nothing Then
                        If oField.Alias IsNot Nothing Then
                            sField = oField.Alias
                        Else
                            sField = oField.ColumnName
                        End If
                        ieDataType = oField.ACTFieldType
                        If sField = "STATUSNUM" Then sField = "STATUS"
                    Else
                        ' Ok, now try location in the product lines
                        For Each oField In HostFramework.Products.OpportunityProductManager.GetMutableEntityFieldDescriptors
                            ' Product-line fields are matched case-insensitively on the display
                            ' name, with or without a "PRODUCT " prefix. For example, "Category"
                            ' matches a field shown as "Product Category". The first match wins.
                            If oField.DisplayName.ToUpper = sCustomField.ToUpper Or oField.DisplayName.ToUpper = "PRODUCT " & sCustomField.ToUpper Then
                                If oField.Alias IsNot Nothing Then
                                    sField = oField.Alias
                                Else
                                    sField = oField.ColumnName
                                End If
                                ieDataType = oField.ACTFieldType
                                bIsProduct = True
                                Exit For
                            End If
                        Next
                        ' If neither an opportunity field nor a product field matches, nothing is
                        ' filtered and the empty string is returned.
                        If sField = "" Then Return sWhere
                    End If

            End Select

            ' Each checked row adds one term. The row's data object is taken as the pick-list item
            ' whose Value is compared as a quoted literal with quotes doubled.
            For Each row As GridEXRow In GridEX.GetCheckedRows
                Dim oPickListItem As Act.Framework.PickLists.PickListItem
                oPickListItem = row.DataRow
                If HostTableName = ACTTableName.eSalesInformation Then

                    ' For sales, product fields are qualified with the PRODUCT_SERVICE table and
                    ' other fields with OPPORTUNITY before ConvertDataMemberForOLEDB2 builds the
                    ' column expression.
                    If bIsProduct Then
                        sWhere = sWhere & IIf(sWhere = String.Empty, "", " OR ").ToString _
                                          & " " & Gallanex.Common.Data.SQL.ConvertDataMemberForOLEDB2(HostTableName, "PRODUCT_SERVICE", "PRODUCT_SERVICE " & sField, ieDataType, False, EntityManager) _
                                          & " = '" & oPickListItem.Value.ToString.Replace("'", "''") & "'"

                    Else
                        sWhere = sWhere & IIf(sWhere = String.Empty, "", " OR ").ToString _
                            & " " & Gallanex.Common.Data.SQL.ConvertDataMemberForOLEDB2(HostTableName, "OPPORTUNITY", "OPPORTUNITY " & sField, ieDataType, False, EntityManager) _
                            & " = '" & oPickListItem.Value.ToString.Replace("'", "''") & "'"

                    End If


                Else
                    ' Other tables qualify the column with EntityName, passing "EntityName sField"
                    ' as the data member.
                    sWhere = sWhere & IIf(sWhere = String.Empty, "", " OR ").ToString _
                                  & " " & Gallanex.Common.Data.SQL.ConvertDataMemberForOLEDB2(HostTableName, EntityName, EntityName & " " & sField, ieDataType, False, EntityManager) _
                                  & " = '" & oPickListItem.Value.ToString.Replace("'", "''") & "'"
                End If
            Next
            Return sWhere
        Catch ex As Exception
            LogError.Write(ex, "GetSQLWhereStringfromCustomPanel")
        End Try
        Return String.Empty
    End Function

#End Region

    ''' <summary>
    ''' Returns "(column comparison)" for the saved date range, or an empty string when logged off,
    ''' when the range is "0" or when an error occurs.
    ''' </summary>
    Friend Function GetDateWhereStringFromDateSelector() As String
        If Not Me.HostFramework.IsLoggedOn Then Return ""

        Try
            ' With no saved date field, CREATE_DATE is used and also written back to the entity
            ' preferences, so later reads find it.
            Dim DateField As String = PreferencesEntity.GetValue(EntityName & ".Filter.CurrentDateField")
            If DateField = String.Empty Then
                DateField = "CREATE_DATE"
                PreferencesEntity.SetValue(EntityName & ".Filter.CurrentDateField", "CREATE_DATE")
            End If
            ' The range defaults to "0", meaning no date filter, and a failed preference read
            ' keeps that default.
            Dim iDateRange As String = "0"
            Try
                iDateRange = PreferencesEntity.GetValue(EntityName & ".Filter.CurrentDateRange")
            Catch ex As Exception
            End Try

            ' Whenever a tab mode is set (not its default Nothing value), the saved date field is
            ' ignored and a fixed column is chosen for the host table. For example, activities use
            ' START_DATE_TIME and opportunities use ESTIMATED_CLOSE_DATE.
            If EntityTabMode <> Nothing Then
                Select Case HostTableName
                    Case ACTTableName.eActivityInformation
                        DateField = "START_DATE_TIME"
                    Case ACTTableName.eConactInformation
                        DateField = "CREATE_DATE"
                    Case ACTTableName.eCompanyInformation
                        DateField = "CREATE_DATE"
                    Case ACTTableName.eOpportunitiesInformation
                        DateField = "ESTIMATED_CLOSE_DATE"
                    Case ACTTableName.eGroupInformation
                        DateField = "CREATE_DATE"
                    Case ACTTableName.eJournalEntryInformation
                        DateField = "NOTE_DATE"
                    Case ACTTableName.eNoteInformation
                        DateField = "START_DATE_TIME"
                    Case Else
                        DateField = "CREATE_DATE"
                End Select
            End If
            Dim sWhere As String
            ' The date field is resolved before this check, so a "0" range still stores the
            ' default field but returns no clause.
            If iDateRange = "0" Then
                sWhere = ""
                Return sWhere
            End If
            ' The column is upper-cased with the entity name, converted for the data source, and
            ' followed by the comparison text that GetSQLDateFromPrefs builds from the
            ' preferences.
            sWhere = "(" & Gallanex.Common.Data.SQL.ConvertDataMemberForOLEDB2Date(HostTableName, EntityName, EntityName.ToUpper & " " & DateField, Nothing, False, EntityManager) & " " & GetSQLDateFromPrefs.ToString & " )"
            Return sWhere

        Catch ex As Exception
            ' Errors are logged, and the method falls through to the empty result.
            LogError.Write(ex, "GetDateWhereStringFromUI")
        End Try

        Return String.Empty
    End Function


#End Region

End Class
