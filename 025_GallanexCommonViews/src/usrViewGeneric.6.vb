' Builds the SQL WHERE fragment that filters this view's records from the user's filter panels.
' GetWhereStringfromFilterPanels joins its parts with AND, in this order: the date clause from the
' UI, privacy and completed clauses chosen by HostTableName and the stored preferences, an OR list
' of the enabled rows in the available-users rules table, the checked items of the two custom
' pick-list grids, and a one-shot clause from SQLWhereStringfromFindForm. Each pick-list clause
' comes from GetSQLWhereStringfromPickListPanel, which maps a field label to a column and ORs one
' equality per checked row. The user and custom panels add nothing when every row is selected, so
' a full selection means no restriction. Any error is logged and the result becomes an empty
' string, meaning no filter at all.
#Region " Imports "

Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.ACTData
Imports Act.Framework
Imports Act.Framework.Database
Imports Gallanex.Common.Data
Imports Act.Shared

Imports Janus.Windows.Ribbon
Imports Janus.Windows.GridEX
Imports Janus.Windows.GridEX.EditControls


#End Region

Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

#Region "Controls"
#End Region
#Region "Private Variables"
#End Region
#Region "Friend Variables"
#End Region
#Region "Private Variables"
#End Region
#Region "Public Variables"
#End Region
#Region "Public Properties"
    ''' <summary>
    ''' Holds a WHERE fragment supplied by the find form. GetWhereStringfromFilterPanels appends it
    ''' once and then clears it, so it must be set again before each build it should affect.
    ''' </summary>
    Public Property SQLWhereStringfromFindForm() As String
        Get
            Return _SQLCurrentWherefromFindForm
        End Get
        Set(ByVal Value As String)
            _SQLCurrentWherefromFindForm = Value
        End Set
    End Property

#End Region
#Region "Get Where Strings from Filter Panel"
    ''' <summary>
    ''' Every part is joined with " AND " only when sResults already has text, so any part may be
    ''' empty without leaving a dangling AND.
    ''' </summary>
    Friend Function GetWhereStringfromFilterPanels() As String
        Try
            Dim sResults As String
            Dim sAU As String
            sResults = String.Empty
            ' The date clause always comes first and may be empty.
            sResults = sResults + GetDateWhereStringFromUI()

            ' Record-type clauses are added only while the framework is logged on; otherwise the
            ' method goes straight on to the user and custom panels.
            If HostFramework.IsLoggedOn Then
                Select Case EntityDataMode
                    Case GallanexEnumorators.EntityDataMode.ACTOLEDB1
                        ' The throw is caught below, logged, and the method returns an empty
                        ' string, so the whole filter is dropped, not just this part.
                        Throw New Exception("GetSQLWhereStringfromFilterPanels: ACTOLEDB1 -Not supported at this time.")
                    Case GallanexEnumorators.EntityDataMode.ACTOLEDB2
                        Select Case HostTableName
                            Case ACTTableName.Notes, ACTTableName.History, ACTTableName.tNote, ACTTableName.tHistory
                                ' The preference key is built as
                                ' "<EntityViewMode>.<EntityTabMode>.Show.Private". Only the value
                                ' "TRUE" shows private rows; any other value, including an unset
                                ' one, adds the exclusion.
                                If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Show.Private") = "TRUE" Then
                                    'Do Nothing
                                Else
                                    sResults += IIf(sResults = String.Empty, "", " AND ") & "([" & EntityName & "].PRIVATE != 'YES')"
                                End If
                            Case ACTTableName.Activities
                                If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Show.Private") = "TRUE" Then
                                    'Do Nothing
                                Else
                                    sResults += IIf(sResults = String.Empty, "", " AND ") & "([" & EntityName & "].PRIVATE != 'YES')"
                                End If
                                If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Show.Completed") = "TRUE" Then
                                    'Do Nothing
                                Else
                                    ' This clause names the ACTIVITY table directly rather than
                                    ' using EntityName as the other clauses do.
                                    sResults += IIf(sResults = String.Empty, "", " AND ") & "(ACTIVITY.CLEARED = 'No')"
                                End If


                            ' Opportunities, contacts, companies and groups add no clause here,
                            ' but they are listed so they do not reach Case Else, which throws.
                            Case ACTTableName.Opportunities, ACTTableName.Opportunity



                            Case ACTTableName.Contacts, ACTTableName.Contact


                            Case ACTTableName.Companies, ACTTableName.Company


                            Case ACTTableName.Groups, ACTTableName.Group


                            ' For a custom sub-entity, fields matching "PRIVATE" and "Completed"
                            ' are looked up through EntityManager. If no such field is found, that
                            ' clause is skipped, and the field's display name is used in brackets
                            ' as the column.
                            Case ACTTableName.CustomSubEntity
                                Dim fdPrivate As Act.Framework.CustomEntities.CustomEntityFieldDescriptor

                                'Begin Process GetFieldDescriptorByANYString for *Private* in TableName 
                                fdPrivate = Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByANYString("PRIVATE", EntityManager)
                                'End Process GetFieldDescriptorByANYString 
                                If fdPrivate IsNot Nothing Then

                                    Dim PRIVATE_EntityFieldName As String
                                    PRIVATE_EntityFieldName = fdPrivate.DisplayName

                                    If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Show.Private") = "TRUE" Then
                                        'Do Nothing
                                    Else
                                        sResults += IIf(sResults = String.Empty, "", " AND ") & "([" & EntityName & "].[" & PRIVATE_EntityFieldName & "] != 'Yes')"
                                    End If

                                End If
                                'Begin Process GetFieldDescriptorByANYString for *Completed* in TableName 
                                fdPrivate = Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByANYString("Completed", EntityManager)
                                'End Process GetFieldDescriptorByANYString 
                                If fdPrivate IsNot Nothing Then

                                    Dim COMPLETED_EntityFieldName As String
                                    COMPLETED_EntityFieldName = fdPrivate.DisplayName

                                    If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Show.Completed") = "TRUE" Then
                                        'Do Nothing
                                    Else
                                        ' Character fields are compared with the text 'Yes'. Any
                                        ' other field type is compared with 1, as for a yes/no
                                        ' field stored as a number.
                                        Select Case fdPrivate.ACTFieldType
                                            Case FieldDataType.Character
                                                sResults += IIf(sResults = String.Empty, "", " AND ") & "([" & EntityName & "].[" & COMPLETED_EntityFieldName & "] != 'Yes')"
                                            Case Else

                                                sResults += IIf(sResults = String.Empty, "", " AND ") & "([" & EntityName & "].[" & COMPLETED_EntityFieldName & "] != 1)"
                                        End Select

                                    End If

                                End If


                            ' Calendar checks privacy on the [CONTACT_1] alias, not on EntityName.
                            Case ACTTableName.Calendar

                                If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Show.Private") <> "TRUE" Then
                                    sResults += IIf(sResults = String.Empty, "", " AND ") & "([CONTACT_1].PRIVATE != 'YES')"
                                End If


                            Case Else
                                ' Any other table name ends here, and the caller gets an empty
                                ' string.
                                Throw New Exception("GetSQLWhereStringfromFilterPanels Error: DatabasesType is not supported. Type=" & HostTableName.ToString)
                        End Select

                End Select
            End If

            '#Region "Available Users Call"

            sAU = String.Empty

            ' User clauses are built only when the selected count differs from the number of rule
            ' rows. For example, with 5 rules and 5 selected no user restriction is added, while 5
            ' rules with 2 enabled yields two OR terms.
            If GridEX_AvailUsersSelectedCount() <> dsAvailableUsers.Tables("Rules").Rows.Count Then
                Dim idr As DataRow
                For Each idr In dsAvailableUsers.Tables("Rules").Rows
                    ' Column2 holds the user name being matched. Single quotes are doubled, so
                    ' O'Neil becomes 'O''Neil' inside the literal.
                    If idr("isEnabled") = True Then

                        If HostTableName = ACTTableName.Calendar Then
                            ' Calendar matches the record creator, Activities matches either the
                            ' organizer or the linked contact's name, and every other table
                            ' matches the record manager.
                            sAU += IIf(sAU = String.Empty, "", " OR ") & " [" & EntityName & "].[RECORD_CREATOR] = '" & idr("Column2").Replace("'", "''") & "'"

                        ElseIf HostTableName = ACTTableName.Activities Then

                            sAU += IIf(sAU = String.Empty, "", " OR ") & " ( [" & EntityName & "].[ORGANIZER] = '" & idr("Column2").Replace("'", "''") & "' OR " & "  [CONTACT].[CONTACT] = '" & idr("Column2").Replace("'", "''") & "' ) "

                        Else
                            sAU += IIf(sAU = String.Empty, "", " OR ") & " [" & EntityName & "].[RECORD_MANAGER] = '" & idr("Column2").Replace("'", "''") & "'"

                        End If
                    End If
                Next
            End If

            ' The OR list is wrapped in parentheses so that the AND joining it applies to the
            ' whole list, not only to its last term.
            If sAU <> String.Empty Then
                If sResults = String.Empty Then
                    sResults = "  (" & sAU & ") "
                Else
                    sResults += " AND " & "(" & sAU & ") "
                End If
            End If
            '#End Region

            '#Region "Custom 1 Panel - Get Where Strings from Custom1 Panel"
            Dim SQL_CF1 As String
            SQL_CF1 = String.Empty

            ' Custom panel 1 contributes only when it is active and not every row is checked. Its
            ' field label is read from the preference
            ' "<EntityName>.Filter.CurrentCustom1FieldName".
            If GridEX_Custom1SelectedIsActive() Then
                If GridEX_Custom1.RowCount <> GridEX_Custom1SelectedCount() Then
                    SQL_CF1 = GetSQLWhereStringfromPickListPanel(PreferencesEntity.GetValue(EntityName & ".Filter.CurrentCustom1FieldName"), GridEX_Custom1)
                End If
            End If

            If SQL_CF1 <> String.Empty Then
                If sResults = String.Empty Then
                    sResults = " (" & SQL_CF1 & ") "
                Else
                    sResults += " AND " & "(" & SQL_CF1 & ") "
                End If
            End If
            '#End Region

            '#Region "Custom 2 Panel - Get Where Strings from Custom 2 Panel"
            Dim SQL_CF2 As String
            SQL_CF2 = String.Empty

            ' Custom panel 2 follows the same rules as panel 1, reading its field label from the
            ' Custom2 preference key.
            If GridEX_Custom2SelectedIsActive() Then
                If GridEX_Custom2.RowCount <> GridEX_Custom2SelectedCount() Then
                    SQL_CF2 = GetSQLWhereStringfromPickListPanel(PreferencesEntity.GetValue(EntityName & ".Filter.CurrentCustom2FieldName"), GridEX_Custom2)
                End If
            End If
            If SQL_CF2 <> String.Empty Then
                If sResults = String.Empty Then
                    sResults = " (" & SQL_CF2 & ") "
                Else
                    sResults += " AND " & "(" & SQL_CF2 & ") "
                End If
            End If


            ' The find-form clause is appended last and without added parentheses. It is then
            ' cleared so that the next build does not apply it again.
            If SQLWhereStringfromFindForm IsNot String.Empty Then
                If sResults = String.Empty Then
                    sResults += " " & SQLWhereStringfromFindForm
                Else
                    sResults += " AND " & SQLWhereStringfromFindForm
                End If
                SQLWhereStringfromFindForm = String.Empty
            End If

            Return sResults

        Catch ex As Exception
            LogError.Write(ex, "GetSQLWhereStringfromFilterPanels")
        End Try
        ' This line is reached only after an exception has been caught.
        Return String.Empty
    End Function

    ''' <summary>
    ''' Resolves sCustomField to a database column name and field type according to HostTableName,
    ''' then returns one "column = 'value'" test per checked grid row, joined with OR. A
    ''' descriptor's Alias is preferred over its ColumnName.
    ''' </summary>
    Friend Function GetSQLWhereStringfromPickListPanel(ByVal sCustomField As String, ByVal GridEX As Janus.Windows.GridEX.GridEX) As String
        Try
            Dim Results As String
            Results = String.Empty
            Dim DBDataMemberName As String
            Dim oFieldDataType As FieldDataType

            DBDataMemberName = String.Empty
            ' These defaults, an empty column and the Character type, remain in place when a
            ' descriptor lookup returns Nothing or the table falls to Case Else.
            oFieldDataType = FieldDataType.Character

            Select Case HostTableName
                Case ACTTableName.Companies, ACTTableName.Company
                    Dim cfd As Act.Framework.Companies.CompanyFieldDescriptor
                    'Begin Process GetFieldDescriptorByANY for  *COMPANY* in TableName 
                    cfd = Gallanex.Common.Classes.Companies.GetCompanyFieldDescriptorByANY(sCustomField, HostFramework)
                    'End Process GetFieldDescriptorByANY 
                    If cfd IsNot Nothing Then
                        If cfd.Alias IsNot Nothing Then
                            DBDataMemberName = cfd.Alias
                        Else
                            DBDataMemberName = cfd.ColumnName
                        End If
                        oFieldDataType = cfd.ACTFieldType
                    End If
                Case ACTTableName.Contacts, ACTTableName.Contact
                    Dim ccd As Act.Framework.Contacts.ContactFieldDescriptor
                    'Begin Process GetFieldDescriptorByANY for *CONTACT* in TableName 
                    ccd = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY(sCustomField, HostFramework)
                    'End Process GetFieldDescriptorByANY 


                    If ccd IsNot Nothing Then
                        If ccd.Alias IsNot Nothing Then
                            DBDataMemberName = ccd.Alias
                        Else
                            DBDataMemberName = ccd.ColumnName
                        End If
                        oFieldDataType = ccd.ACTFieldType
                    End If

                Case ACTTableName.Calendar
                    Dim cfd As Act.Framework.Contacts.ContactFieldDescriptor
                    'Begin Process GetFieldDescriptorByANY for *RECORD_CREATOR* in TableName 

                    cfd = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY(sCustomField, HostFramework)

                    'End Process GetFieldDescriptorByANY 


                    If cfd IsNot Nothing Then
                        If cfd.Alias IsNot Nothing Then
                            DBDataMemberName = cfd.Alias
                        Else
                            DBDataMemberName = cfd.ColumnName
                        End If
                        oFieldDataType = cfd.ACTFieldType
                    Else
                        ' When no contact field matches, Calendar uses the raw label as the column
                        ' and treats it as text.
                        DBDataMemberName = sCustomField
                        oFieldDataType = FieldDataType.Character
                    End If
                Case ACTTableName.CustomSubEntity
                    Dim fd As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
                    'Begin Process GetFieldDescriptorByANY for the custom field in TableName 
                    fd = Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByANYString(sCustomField, EntityManager)
                    'End Process GetFieldDescriptorByANY 
                    If fd IsNot Nothing Then
                        If fd.Alias IsNot Nothing Then
                            DBDataMemberName = fd.Alias
                        Else
                            DBDataMemberName = fd.ColumnName
                        End If
                        oFieldDataType = fd.ACTFieldType
                    End If
                Case ACTTableName.Groups, ACTTableName.Group
                    Dim cfd As Act.Framework.Groups.GroupFieldDescriptor
                    'Begin Process GetFieldDescriptorByANY for  *GROUP* in TableName 
                    cfd = Gallanex.Common.Classes.Groups.GetGroupFieldDescriptorByANY(sCustomField, HostFramework)
                    'End Process GetFieldDescriptorByANY 
                    If cfd IsNot Nothing Then
                        If cfd.Alias IsNot Nothing Then
                            DBDataMemberName = cfd.Alias
                        Else
                            DBDataMemberName = cfd.ColumnName
                        End If
                        oFieldDataType = cfd.ACTFieldType
                    End If
                Case ACTTableName.Notes, ACTTableName.tNote
                    ' Notes and History map panel labels to columns, for example "TYPES" to
                    ' NOTE_TYPE. Unknown labels pass through unchanged, and the type is always
                    ' Character.
                    Select Case sCustomField.ToUpper

                        Case "TYPES"
                            DBDataMemberName = "NOTE_TYPE"
                        Case "CREATED BY"
                            DBDataMemberName = "RECORD_CREATOR"
                        Case "EDITED BY"
                            DBDataMemberName = "LAST_EDITED_BY"
                        Case "PRIVATE"
                            DBDataMemberName = "PRIVATE"
                        Case "HAS ATTACHMENTS"
                            DBDataMemberName = sCustomField
                        Case Else
                            DBDataMemberName = sCustomField
                    End Select
                    oFieldDataType = FieldDataType.Character
                Case ACTTableName.History, ACTTableName.tHistory
                    Select Case sCustomField.ToUpper

                        Case "TYPES"
                            DBDataMemberName = "HISTORY_TYPE"
                        Case "CREATED BY"
                            DBDataMemberName = "RECORD_CREATOR"
                        Case "EDITED BY"
                            DBDataMemberName = "LAST_EDITED_BY"
                        Case "PRIVATE"
                            DBDataMemberName = "PRIVATE"
                        Case "HAS ATTACHMENTS"
                            DBDataMemberName = sCustomField
                        Case Else
                            DBDataMemberName = sCustomField
                    End Select
                    oFieldDataType = FieldDataType.Character

                Case ACTTableName.Activities
                    ' Activity labels are compared in upper case, so "Activity Types" maps to
                    ' ACTIVITY_TYPE.
                    Select Case sCustomField.ToUpper
                        Case "ACTIVITY TYPES"
                            DBDataMemberName = "ACTIVITY_TYPE"
                        Case "ACTIVITY PRIORITIES"
                            DBDataMemberName = "PRIORITY"
                        Case Else
                            DBDataMemberName = sCustomField
                    End Select
                    oFieldDataType = FieldDataType.Character

                Case ACTTableName.Opportunities, ACTTableName.Opportunity
                    Dim fd As Act.Framework.MutableEntities.MutableEntityFieldDescriptor
                    'Begin Process GetFieldDescriptorByANY for *STATUSNUM* in TableName 

                    fd = Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, sCustomField)
                    If fd IsNot Nothing Then
                        If fd.Alias IsNot Nothing Then
                            DBDataMemberName = fd.Alias
                        Else
                            DBDataMemberName = fd.ColumnName

                        End If
                        oFieldDataType = fd.ACTFieldType
                        ' For opportunities, a resolved STATUSNUM column is filtered on STATUS
                        ' instead.
                        If DBDataMemberName = "STATUSNUM" Then
                            DBDataMemberName = "STATUS"
                        End If
                    End If

                Case Else
            End Select

            ' Each checked row's DataRow is expected to be a PickListItem. Any other bound object
            ' raises an error, which is logged and yields an empty string.
            Dim itm As Act.Framework.PickLists.PickListItem
            Dim row As GridEXRow
            For Each row In GridEX.GetCheckedRows
                itm = row.DataRow
                ' The column expression comes from ConvertDataMemberForOLEDB2, using the table,
                ' the entity name, "EntityName DBDataMemberName" and the field type. The value has
                ' its quotes doubled. For example, checked items A and B give "col = 'A' OR col =
                ' 'B'". With no checked rows the result is empty, and the caller adds nothing.
                Results += IIf(Results = String.Empty, "", " OR ") & " " & Gallanex.Common.Data.SQL.ConvertDataMemberForOLEDB2(HostTableName, EntityName, EntityName & " " & DBDataMemberName, oFieldDataType, False, EntityManager) & " = '" & itm.Value.ToString.Replace("'", "''") & "'"
            Next
            Return Results
        Catch ex As Exception
            ' Errors are logged under the label GetSQLWhereStringfromCustomPanel, and the caller
            ' receives an empty string, so this panel adds no clause.
            LogError.Write(ex, "GetSQLWhereStringfromCustomPanel")
        End Try
        Return String.Empty

    End Function

#End Region



End Class
