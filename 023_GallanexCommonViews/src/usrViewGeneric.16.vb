' Turns an ordered array of ACT Criteria into a SQL WHERE fragment that filters contacts through a
' related custom sub-entity table. For each criterion it resolves the column to a database field
' name and data type. The lookup goes by the host table first, then by the criterion's own table,
' and a custom sub-entity descriptor overrides both when one matches. It then builds a predicate
' from the field type and operator, wraps it in the item's parentheses and joins it to the running
' text with the item's logical operator. The joined text ends up inside an EXISTS subquery that
' joins CONTACT_<table> to the custom table and is correlated on CONTACT.CONTACTID. A blank Value
' on a criterion that needs one, or any exception, yields an empty string instead.
Imports Act.Framework.Companies
Imports Act.Framework.Contacts
Imports Act.Framework.CustomEntities
Imports Act.Framework.Database
Imports Act.Framework.Groups
Imports Act.Framework.Lookups
Imports Act.Framework.MutableEntities
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Data

Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

    '''*********************************************************************************
    ''' <summary>
    ''' Convert an ACT criteria to a SQL-compatible WHERE clause.
    ''' </summary>
    ''' <param name="criteria">the criteria to convert</param>
    ''' <returns>a string containing the text equivalent to the criteria</returns>
    ''' <remarks>
    ''' Assume criteria are in order, otherwise the where clause wouldn't make sense.
    ''' </remarks>
    '''*********************************************************************************
    Private Function ConvertACTCriteriatoSQLWhereStringCustom(ByVal criteria As Criteria()) As String
        ' Holds the DisplayName of a custom table once a criterion's table is custom. It is never
        ' reset inside the loop, so the value persists across items, and the last one set names
        ' both the sub-entity lookup and the tables in the final EXISTS subquery.
        Dim customOwnerTable As String
        ' Accumulates every item's predicate together with the AND/OR text that links it to the
        ' next item.
        Dim res As String = String.Empty
        ' The predicate for the current item only; it is cleared at the start of each pass.
        Dim temp As String = String.Empty

        ' Date.Parse on a non-date value, CInt on non-numeric text or a failed lookup all land in
        ' the outer Catch, which logs the error and makes the whole method return String.Empty.
        Try
            ' Items are handled strictly in array order. Grouping comes only from each item's
            ' parenthesis counts and logical operator, so reordering the array changes the meaning
            ' of the result.
            For Each item As Criteria In criteria

                ' col and col2 are the trimmed text of Value and Value2, and stay empty when those
                ' are Nothing.
                Dim col As String = ("")
                Dim col2 As String = ("")
                Dim columnName As String
                Dim convertedcolumnName As String
                ' Clearing temp means an operator with no matching branch below adds an empty
                ' predicate and no logical operator, instead of repeating the previous item's
                ' text.
                temp = String.Empty

                ' The custom table's display name is captured here. It drives the descriptor
                ' override further down and the table names in the EXISTS wrapper.
                If item.Column.Table.IsCustom Then
                    customOwnerTable = item.Column.Table.DisplayName
                End If

                If Not item.Value Is Nothing Then
                    col = item.Value.ToString().Trim()
                End If

                If Not item.Value2 Is Nothing Then
                    col2 = item.Value2.ToString().Trim()
                End If

                ' A missing or blank Value on any item stops the whole conversion and returns
                ' String.Empty, not just this item. IsNull and NotNull items take no Value
                ' and pass this check.
                If col = String.Empty AndAlso item.Operator <> OperatorEnum.IsNull AndAlso item.Operator <> OperatorEnum.NotNull Then
                    Return String.Empty
                End If

                ' Fieldname stays Nothing when no descriptor is found, and the OLEDB-converted
                ' name built further down is used instead. DBFieldType defaults to Text, so an
                ' unresolved column always gets the text-style predicates.
                Dim Fieldname As String = Nothing
                Dim DBFieldType As FieldDataType = FieldDataType.Text

                ' The descriptor family is chosen by the view's host table, not by the criterion's
                ' table. The criterion's own table is consulted only in Case Else.
                Select Case (HostTableName)
                    Case ACTData.ACTTableName.Contact
                        Dim desc As ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY(item.Column.DisplayName, Me.HostFramework)
                        If Not desc Is Nothing Then
                            ' With no alias, three user-name columns map to fixed database names
                            ' and every other column keeps its ColumnName. Both sides are
                            ' upper-cased, so "editusername" also maps to LAST_EDITED_BY.
                            If desc.Alias = Nothing Then
                                Select Case desc.ColumnName.ToUpper
                                    Case "MANAGERUSERNAME".ToUpper
                                        Fieldname = "Record_Manager"
                                    Case "EDITUSERNAME".ToUpper
                                        Fieldname = "LAST_EDITED_BY"
                                    Case "CREATEUSERNAME".ToUpper
                                        Fieldname = "RECORD_CREATOR"
                                    Case Else
                                        Fieldname = desc.ColumnName
                                End Select
                            Else
                                Fieldname = desc.Alias
                            End If
                            DBFieldType = desc.ACTFieldType
                        End If

                    ' Company columns follow the same alias and user-name rules as the contact
                    ' branch, using the company descriptor.
                    Case ACTData.ACTTableName.Company
                        Dim desc As CompanyFieldDescriptor = Companies.GetCompanyFieldDescriptorByANY(item.Column.DisplayName, Me.HostFramework)
                        If Not desc Is Nothing Then
                            If desc.Alias = Nothing Then
                                Select Case desc.ColumnName.ToUpper
                                    Case "MANAGERUSERNAME".ToUpper
                                        Fieldname = "Record_Manager"
                                    Case "EDITUSERNAME".ToUpper
                                        Fieldname = "LAST_EDITED_BY"
                                    Case "CREATEUSERNAME".ToUpper
                                        Fieldname = "RECORD_CREATOR"
                                    Case Else
                                        Fieldname = desc.ColumnName
                                End Select
                            Else
                                Fieldname = desc.Alias
                            End If
                            DBFieldType = desc.ACTFieldType
                        End If

                    ' Group columns follow the same alias and user-name rules, using the group
                    ' descriptor.
                    Case ACTData.ACTTableName.Group
                        Dim desc As GroupFieldDescriptor = Groups.GetGroupFieldDescriptorByANY(item.Column.DisplayName, Me.HostFramework)
                        If Not desc Is Nothing Then
                            If desc.Alias = Nothing Then
                                Select Case desc.ColumnName.ToUpper
                                    Case "MANAGERUSERNAME".ToUpper
                                        Fieldname = "Record_Manager"
                                    Case "EDITUSERNAME".ToUpper
                                        Fieldname = "LAST_EDITED_BY"
                                    Case "CREATEUSERNAME".ToUpper
                                        Fieldname = "RECORD_CREATOR"
                                    Case Else
                                        Fieldname = desc.ColumnName
                                End Select
                            Else
                                Fieldname = desc.Alias
                            End If
                            DBFieldType = desc.ACTFieldType
                        End If

                    Case ACTData.ACTTableName.Opportunity
                        ' The opportunity lookup takes the framework first and the display name
                        ' second, unlike the other three lookups. The alias and user-name rules
                        ' that follow are the same.
                        Dim desc As MutableEntityFieldDescriptor = Opportunities.GetOpportunityFieldDescriptorByANYMutable(Me.HostFramework, item.Column.DisplayName)
                        If Not desc Is Nothing Then
                            If desc.Alias = Nothing Then
                                Select Case desc.ColumnName.ToUpper
                                    Case "MANAGERUSERNAME".ToUpper
                                        Fieldname = "Record_Manager"
                                    Case "EDITUSERNAME".ToUpper
                                        Fieldname = "LAST_EDITED_BY"
                                    Case "CREATEUSERNAME".ToUpper
                                        Fieldname = "RECORD_CREATOR"
                                    Case Else
                                        Fieldname = desc.ColumnName
                                End Select
                            Else
                                Fieldname = desc.Alias
                            End If
                            DBFieldType = desc.ACTFieldType
                        End If

                    ' For any other host table, the criterion's own table picks the descriptor.
                    ' Only the alias is taken here, with no ColumnName fallback, so a descriptor
                    ' without an alias still leaves Fieldname as Nothing.
                    Case Else

                        ' The table name is upper-cased before matching, so its case does not
                        ' matter. A table outside these four leaves Fieldname Nothing and
                        ' DBFieldType as Text.
                        Select Case (item.Column.Table.Name.ToString().ToUpper())
                            Case "TBL_CONTACT"
                                Dim desc As ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY(item.Column.DisplayName, Me.HostFramework)
                                If Not desc Is Nothing Then
                                    Fieldname = desc.Alias
                                    DBFieldType = desc.ACTFieldType
                                End If
                            Case "TBL_COMPANY"
                                Dim desc As CompanyFieldDescriptor = Companies.GetCompanyFieldDescriptorByANY(item.Column.DisplayName, Me.HostFramework)
                                If Not desc Is Nothing Then
                                    Fieldname = desc.Alias
                                    DBFieldType = desc.ACTFieldType
                                End If
                            Case "TBL_GROUP"
                                Dim desc As GroupFieldDescriptor = Groups.GetGroupFieldDescriptorByANY(item.Column.DisplayName, Me.HostFramework)
                                If Not desc Is Nothing Then
                                    Fieldname = desc.Alias
                                    DBFieldType = desc.ACTFieldType
                                End If
                            Case "TBL_OPPORTUNITY"
                                Dim desc As MutableEntityFieldDescriptor = Opportunities.GetOpportunityFieldDescriptorByANYMutable(Me.HostFramework, item.Column.DisplayName)
                                If Not desc Is Nothing Then
                                    Fieldname = desc.Alias
                                    DBFieldType = desc.ACTFieldType
                                End If
                        End Select

                End Select

                ' This runs for the table held in customOwnerTable, which may have been set by an
                ' earlier item. When the sub-entity has a field matching the column's display
                ' name, that field's alias and type replace whatever the host-table lookup
                ' produced.
                If customOwnerTable IsNot String.Empty Then
                    Dim subEntityDescriptor As CustomEntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, customOwnerTable)
                    ' The field lookup needs a sub-entity manager typed to
                    ' CustomSubEntityGallanex, built from the descriptor of the custom table.
                    Dim subManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = Me.HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(subEntityDescriptor)

                    Dim itemByAnyString As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(item.Column.DisplayName, subManager)

                    If Not itemByAnyString Is Nothing Then
                        Fieldname = itemByAnyString.Alias
                        DBFieldType = itemByAnyString.ACTFieldType
                    End If
                End If

                ' convertedcolumnName starts as the display name. It is replaced by the descriptor
                ' alias only when the criterion's table name equals one of the four ACT table
                ' names in text form.
                convertedcolumnName = item.Column.DisplayName

                ' Any exception from these lookups is swallowed, and the display name set just
                ' above is kept.
                Try
                    Select Case (item.Column.Table.Name)
                        Case CStr(ACTData.ACTTableName.Contact)
                            convertedcolumnName = Contacts.GetContactFieldDescriptorByANY(item.Column.DisplayName, Me.HostFramework).Alias
                        Case CStr(ACTData.ACTTableName.Group)
                            convertedcolumnName = Groups.GetGroupFieldDescriptorByANY(item.Column.DisplayName, Me.HostFramework).Alias
                        Case CStr(ACTData.ACTTableName.Company)
                            convertedcolumnName = Companies.GetCompanyFieldDescriptorByANY(item.Column.DisplayName, Me.HostFramework).Alias
                        Case CStr(ACTData.ACTTableName.Opportunity)
                            convertedcolumnName = Opportunities.GetOpportunityFieldDescriptorByANY(item.Column.DisplayName, Me.HostFramework).Alias
                    End Select

                Catch ex As Exception
                End Try
                ' This fallback name is built from the entity name, a space and the converted
                ' column name, always as Text. It is used only when Fieldname stayed Nothing.
                columnName = SQL.ConvertDataMemberForOLEDB2(Me.HostTableName, Me.EntityName, item.Column.Entity.Name & " " & convertedcolumnName, FieldDataType.Text, False, EntityManager)

                If Not Fieldname Is Nothing Then
                    ' A resolved field is bracket-quoted with its entity. For example, entity
                    ' Contact with field RECORD_CREATOR gives [Contact].[RECORD_CREATOR].
                    columnName = "[" & item.Column.Entity.Name & "].[" & Fieldname & "]"
                End If

                ' Date, DateTime, Time and AnnualEvent columns get day-based range predicates.
                ' Every other type falls to the text and number comparisons in Case Else.
                Select Case DBFieldType
                    Case FieldDataType.Date, FieldDataType.DateTime, FieldDataType.Time, FieldDataType.AnnualEvent
                        ' The condition is true for BeginsWith, EndsWith, Contains and EqualTo. On
                        ' a date column, all four match the whole calendar day of the value.
                        If Not (item.Operator <> OperatorEnum.BeginsWith _
                            AndAlso item.Operator <> OperatorEnum.EndsWith _
                            AndAlso item.Operator <> OperatorEnum.Contains) _
                            OrElse item.Operator = OperatorEnum.EqualTo Then
                            ' col is upper-cased, so "today" in any case selects the GetSQLDate
                            ' branch instead of a literal date.
                            Select Case (col.ToUpper)
                                Case "TODAY"
                                    temp = "(" + columnName + " " + GetSQLDate("1") + ")"
                                Case Else
                                    ' A given day D matches as a half-open range: the column is at
                                    ' least D and earlier than D plus one. This way any time of
                                    ' day on D counts.
                                    temp = ("(" + columnName + "  >= '" + (Date.Parse(item.Value.ToString()).ToString("yyyy/MM/dd")) + "' AND " _
                                        + columnName + "<'" + (Date.Parse(item.Value.ToString()).AddDays(1).ToString("yyyy/MM/dd")) + "')")
                            End Select

                        ElseIf item.Operator = OperatorEnum.NotContains Then
                            Select Case (col.ToUpper)
                                Case "TODAY"
                                    ' With TODAY, NotContains keeps rows outside today, that is
                                    ' before today's midnight or from tomorrow's midnight on.
                                    temp = "(" + columnName & "  < '" & Now.Date.ToString("yyyy/MM/dd") & "' OR " & columnName & " >= '" & Now.Date.AddDays(1).ToString("yyyy/MM/dd") & "') "

                                Case Else
                                    ' For a given day, NotContains keeps everything outside that
                                    ' day's half-open range, mirroring the equality range above.
                                    temp = "(" + columnName & _
                                        "  < '" & _
                                        Date.Parse(item.Value.ToString()).ToString("yyyy/MM/dd") & _
                                        "' OR " & _
                                        columnName & _
                                            ">='" & _
                                             Date.Parse(item.Value.ToString()).AddDays(1).ToString("yyyy/MM/dd") & _
                                             "')"

                            End Select
                        ElseIf item.Operator = OperatorEnum.NotEqualTo Then
                            ' NotEqualTo with TODAY uses the same outside-today range as
                            ' NotContains.
                            Select Case (col.ToUpper)
                                Case "TODAY"
                                    temp = "(" + columnName & _
                                        "  < '" & _
                                        Now.Date.ToString("yyyy/MM/dd") & _
                                        "' OR " & _
                                        columnName & _
                                            " >= '" & _
                                             Now.Date.AddDays(1).ToString("yyyy/MM/dd") & _
                                             "') "

                                Case Else
                                    ' A parseable date compares against the formatted day with !=.
                                    ' Any other text is compared as a quoted literal, with
                                    ' embedded single quotes doubled.
                                    If IsDate(item.Value) Then
                                        temp = "(" + columnName & "!='" & Date.Parse(item.Value.ToString()).ToString("yyyy/MM/dd") & "')"
                                    Else
                                        temp = "(" + columnName + "!='" + item.Value.ToString().Replace("'", "''") + "')"
                                    End If

                            End Select
                        ElseIf item.Operator = OperatorEnum.GreaterThan Then
                            Select Case (col.ToUpper)
                                Case "TODAY"
                                    ' GreaterThan means after the whole day, so it tests from the
                                    ' next midnight on. For today, the first match is tomorrow at
                                    ' midnight.
                                    temp = columnName & " >= '" & Now.Date.AddDays(1).ToString("yyyy/MM/dd") & "'"

                                Case Else
                                    If IsDate(item.Value) Then
                                        ' For a given day D, GreaterThan becomes at least D plus
                                        ' one, which excludes every time on D itself.
                                        temp = "(" + columnName & ">='" & Date.Parse(item.Value.ToString()).AddDays(1).ToString("yyyy/MM/dd") & "')"
                                    Else
                                        temp = "(" + columnName + ">'" + item.Value.ToString().Replace("'", "''") + "')"
                                    End If

                            End Select
                        ElseIf item.Operator = OperatorEnum.OnOrAfter Then
                            Select Case (col.ToUpper)
                                Case "TODAY"
                                    ' OnOrAfter starts at the day's midnight, so all of today is
                                    ' included.
                                    temp = "(" + columnName & " >= '" & Now.Date.ToString("yyyy/MM/dd") & "')"

                                Case Else
                                    If IsDate(item.Value) Then
                                        temp = "(" + columnName & ">='" & Date.Parse(item.Value.ToString()).ToString("yyyy/MM/dd") & "')"
                                    Else
                                        temp = "(" + columnName + ">='" + item.Value.ToString().Replace("'", "''") + "')"
                                    End If

                            End Select
                        ElseIf item.Operator = OperatorEnum.GreaterThanOrEqualTo Then
                            ' GreaterThanOrEqualTo gives the same bound as OnOrAfter: the start of
                            ' the day.
                            Select Case (col.ToUpper)
                                Case "TODAY"
                                    temp = columnName & " >= '" & Now.Date.ToString("yyyy/MM/dd") & "'"

                                Case Else
                                    If IsDate(item.Value) Then
                                        temp = "(" + columnName & " >= '" & Date.Parse(item.Value.ToString()).ToString("yyyy/MM/dd") & "')"
                                    Else
                                        temp = "(" + columnName + ">='" + item.Value.ToString().Replace("'", "''") + "')"
                                    End If

                            End Select
                        ElseIf item.Operator = OperatorEnum.OnOrBefore Then
                            ' OnOrBefore runs up to, but not including, the following midnight.
                            ' This keeps every time on the named day.
                            Select Case (col.ToUpper)
                                Case "TODAY"
                                    temp = "(" + columnName & " < '" & Now.Date.AddDays(1).ToString("yyyy/MM/dd") & "')"

                                Case Else
                                    If IsDate(item.Value) Then
                                        ' A date value D becomes "earlier than D plus one".
                                        ' Non-date text falls back to a plain <= string
                                        ' comparison.
                                        temp = "(" + columnName & "<'" & Date.Parse(item.Value.ToString()).AddDays(1).ToString("yyyy/MM/dd") & "')"
                                    Else
                                        temp = "(" + columnName + "<='" + item.Value.ToString().Replace("'", "''") + "')"
                                    End If

                            End Select
                        ElseIf item.Operator = OperatorEnum.LessThan Then
                            ' LessThan means before the day starts, so nothing on that day
                            ' matches.
                            Select Case (col.ToUpper)
                                Case "TODAY"
                                    temp = columnName & "< '" & Now.Date.ToString("yyyy/MM/dd") & "'"

                                Case Else
                                    temp = columnName & "< '" & Date.Parse(item.Value.ToString()).ToString("yyyy/MM/dd") & "'"
                            End Select

                        ElseIf item.Operator = OperatorEnum.LessThanOrEqualTo Then
                            Select Case (col.ToUpper)
                                Case "TODAY"
                                    ' LessThanOrEqualTo, like OnOrBefore, is "earlier than next
                                    ' midnight" and so includes the whole day.
                                    temp = columnName & " < '" & Now.Date.AddDays(1).ToString("yyyy/MM/dd") & "'"
                                Case Else
                                    temp = columnName & " < '" & Date.Parse(item.Value.ToString()).AddDays(1).ToString("yyyy/MM/dd") & "'"
                            End Select

                        ElseIf item.Operator = OperatorEnum.WithinRangeInclusive Then
                            ' The range covers the start of Value's day through the end of
                            ' Value2's day. For days A and B, the test is at least A and earlier
                            ' than B plus one. Value2 must parse as a date.
                            temp = columnName & ">= '" &
                                Date.Parse(item.Value.ToString()).ToString("yyyy/MM/dd") & "' AND " &
                                columnName & "< '" &
                                Date.Parse(item.Value2.ToString()).AddDays(1).ToString("yyyy/MM/dd") & "'"

                        ElseIf item.Operator = OperatorEnum.IsNull Then
                            ' IsNull and NotNull pass the blank-value check near the top, so they
                            ' work with no Value.
                            temp = columnName & " Is Null "

                        ElseIf item.Operator = OperatorEnum.NotNull Then
                            temp = columnName & " Is not Null "

                        ElseIf item.Operator = OperatorEnum.DayEquals Then
                            ' The day number is compared as an integer. Value "5" gives
                            ' "DATEPART(DAY, column) =5", and non-numeric text throws in CInt.
                            temp = " DATEPART(DAY, " & columnName & ") =" & CStr(CInt(item.Value))

                        ElseIf item.Operator = OperatorEnum.MonthEquals Then
                            temp = " DATEPART(MONTH, " & columnName & ") =" & CStr(CInt(item.Value))

                        ElseIf item.Operator = OperatorEnum.YearEquals Then
                            temp = " DATEPART(YEAR, " & columnName & ") =" & CStr(CInt(item.Value))

                        ElseIf item.Operator = OperatorEnum.NotWithinRange Then
                            ' NotWithinRange with TODAY excludes today the same way NotEqualTo
                            ' does.
                            Select Case (col.ToUpper)
                                Case "TODAY"
                                    temp = "(" + columnName & _
                                        "  < '" & _
                                        Now.Date.ToString("yyyy/MM/dd") & _
                                        "' OR " & _
                                        columnName & _
                                            " >= '" & _
                                             Now.Date.AddDays(1).ToString("yyyy/MM/dd") & _
                                             "') "
                                Case Else
                                    ' A date value keeps rows before that day. Otherwise Value is
                                    ' a day count: with 30, rows before the server date 30 days
                                    ' back are kept, computed by GetDate on the database side.
                                    If IsDate(item.Value.ToString()) Then
                                        temp = columnName & "< '" & Date.Parse(item.Value.ToString()).ToString("yyyy/MM/dd") & "'"
                                    Else
                                        temp = columnName + "< CAST(DateAdd(dd, -" & CStr(CInt(item.Value)) + " , GetDate()) AS Date)"
                                    End If
                            End Select

                        ElseIf item.Operator = OperatorEnum.NotWithinPast Then
                            ' Value is a day count. With 7 this keeps values before midnight
                            ' seven days ago or from tomorrow's midnight on, so today is
                            ' excluded. CInt throws on non-numeric text, and the outer
                            ' Catch then returns String.Empty.
                            temp = "(" + columnName + "< '" & Now.Date.AddDays(-(CInt(item.Value))).ToString("yyyy/MM/dd") & "' OR " _
                                    + columnName + ">= '" & Now.Date.AddDays(1).ToString("yyyy/MM/dd") & "')"

                        ElseIf item.Operator = OperatorEnum.NotWithinNext Then
                            ' Keeps rows after the server's current date plus Value days, with the
                            ' date computed in SQL rather than in .NET.
                            temp = columnName & " > CAST(DateAdd(dd, " & CStr(CInt(item.Value)) + " , GetDate()) AS Date)"

                        ElseIf item.Operator = OperatorEnum.WithinNext Then
                            ' The lower bound is inclusive and the upper exclusive. With Value 3
                            ' this covers all of today plus the next three days, including a
                            ' value stamped exactly at today's midnight.
                            temp = columnName & ">= '" & Now.Date.ToString("yyyy/MM/dd") & "' AND " _
                                    + columnName & "< '" & Now.Date.AddDays(CInt(item.Value) + 1).ToString("yyyy/MM/dd") & "'"

                        End If
                    ' Non-date types. Every user value is inserted as a quoted literal with its
                    ' single quotes doubled.
                    Case Else

                        ' Checkbox columns test equality with the value instead of a prefix.
                        ' Number types are converted to string first, and other types use LIKE
                        ' with % after the value.
                        If item.Operator = OperatorEnum.BeginsWith Then
                            Select Case DBFieldType

                                Case (FieldDataType.Checkbox)
                                    temp = columnName & " = '" + CStr(col).Replace("'", "''") + "'"

                                Case FieldDataType.Currency, FieldDataType.Decimal, FieldDataType.Number
                                    '   convert the column's content to String then test
                                    temp = " convert(" + columnName + ", 'System.String') like '" + (CStr(col).Replace("'", "''")) + "%'"

                                Case Else
                                    temp = columnName + " like '" + CStr(col).Replace("'", "''") + "%'"

                            End Select

                        ElseIf item.Operator = OperatorEnum.EndsWith Then
                            ' EndsWith puts % before the value. Checkbox again becomes an equality
                            ' test.
                            Select Case DBFieldType
                                Case (FieldDataType.Checkbox)
                                    temp = columnName & " = '" + CStr(col).Replace("'", "''") + "'"

                                Case FieldDataType.Currency, FieldDataType.Decimal, FieldDataType.Number
                                    '   convert the column's content to String then test
                                    temp = " convert(" + columnName + ", 'System.String') like '%" + (CStr(col).Replace("'", "''")) + "'"

                                Case Else
                                    temp = columnName + " like '%" + CStr(col).Replace("'", "''") + "'"

                            End Select

                        ElseIf item.Operator = OperatorEnum.Contains Then
                            ' Contains wraps the value in % on both sides, and Checkbox again
                            ' becomes an equality test.
                            Select Case DBFieldType
                                Case (FieldDataType.Checkbox)
                                    temp = columnName & " = '" + CStr(col).Replace("'", "''") + "'"

                                Case FieldDataType.Currency, FieldDataType.Decimal, FieldDataType.Number
                                    '   convert the column's content to String then test
                                    temp = " convert(" + columnName + ", 'System.String') like '%" + (CStr(col).Replace("'", "''")) + "%'"

                                Case Else
                                    temp = columnName + " like '%" + CStr(col).Replace("'", "''") + "%'"

                            End Select
                        ElseIf item.Operator = OperatorEnum.NotContains Then
                            ' On Checkbox columns, NotContains is an inequality test against the
                            ' value.
                            Select Case DBFieldType
                                Case (FieldDataType.Checkbox)
                                    temp = columnName & " <> '" + CStr(col).Replace("'", "''") + "'"

                                Case FieldDataType.Currency, FieldDataType.Decimal, FieldDataType.Number
                                    '   convert the column's content to String then test
                                    temp = " convert(" + columnName + ", 'System.String') not like '%" + (CStr(col).Replace("'", "''")) + "%'"

                                Case Else
                                    ' Text columns also keep NULL rows, because NOT LIKE on a NULL
                                    ' column does not evaluate to true in SQL.
                                    temp = "( " & columnName & " not like '%" + (CStr(col).Replace("'", "''")) + "%' OR " & columnName & " IS NULL )"

                            End Select
                        ElseIf item.Operator = OperatorEnum.EqualTo Then
                            ' Equality is always a quoted string comparison here, whatever the
                            ' field type.
                            temp = columnName + "='" + CStr(col).Replace("'", "''") + "'"

                        ElseIf item.Operator = OperatorEnum.NotEqualTo Then
                            temp = columnName & " <> '" + CStr(col).Replace("'", "''") + "' "

                        ElseIf item.Operator = OperatorEnum.GreaterThan Then
                            Select Case DBFieldType

                                Case (FieldDataType.Checkbox)
                                    temp = columnName & " = '" + CStr(col).Replace("'", "''") + "'"
                                Case Else
                                    temp = columnName & " > '" + CStr(col).Replace("'", "''") + "'"
                            End Select

                        ElseIf item.Operator = OperatorEnum.GreaterThanOrEqualTo Then
                            temp = columnName & " >= '" + CStr(col).Replace("'", "''") + "'"

                        ElseIf item.Operator = OperatorEnum.LessThan Then
                            temp = columnName + " < '" + CStr(col).Replace("'", "''") + "'"

                        ElseIf item.Operator = OperatorEnum.LessThanOrEqualTo Then
                            ' temp was cleared at the top of the loop, so appending here produces
                            ' just this predicate.
                            temp += columnName + " <= '" + CStr(col).Replace("'", "''") + "'"
                        ElseIf item.Operator = OperatorEnum.IsNull Then
                            ' Decimal, Number and Currency keep a plain IS NULL. Every other type
                            ' also treats an empty N'' string as null.
                            temp = columnName + " IS NULL "
                            Select Case DBFieldType
                                Case (FieldDataType.Decimal), (FieldDataType.Number), (FieldDataType.Currency)

                                Case Else
                                    '   text
                                    temp = "(" & columnName + " IS NULL OR " & columnName + " = N'')"

                            End Select

                        ElseIf item.Operator = OperatorEnum.NotNull Then
                            ' For text-like types, "> N''" additionally excludes empty strings, so
                            ' only non-blank values pass.
                            temp = columnName + " IS NOT NULL "

                            Select Case DBFieldType
                                Case (FieldDataType.Decimal), (FieldDataType.Number), (FieldDataType.Currency)

                                Case Else
                                    '   text
                                    temp = "(" & columnName + " IS NOT NULL AND " & columnName + " > N'' )"

                            End Select

                        ElseIf item.Operator = OperatorEnum.WithinRangeInclusive Then
                            Select Case DBFieldType

                                Case (FieldDataType.Checkbox)
                                    temp = columnName & " = '" + CStr(col).Replace("'", "''") + "'"
                                Case Else
                                    ' Text range bounds are inclusive on both ends. col2 is empty
                                    ' when Value2 is Nothing, which makes the upper bound an empty
                                    ' string.
                                    temp = columnName & " >= '" + CStr(col).Replace("'", "''") + "' AND  " + columnName & " <= '" + CStr(col2).Replace("'", "''") + "'"

                            End Select
                        End If

                End Select

                '   If the item has open parenthesis,
                '   add them to the beginning of the temp TextBlock.
                '   Done by building a string and Prepending it to
                '   the temp string.
                If item.LeftParentheses > 0 Then
                    Dim parenthesisText As String = String.Empty
                    ' For example, LeftParentheses of 2 prefixes " (  ( " to the predicate.
                    For i As Integer = 0 To item.LeftParentheses - 1
                        parenthesisText += " ( "
                    Next
                    temp = parenthesisText + temp
                End If

                '   If the item has closing parenthesis,
                '   add them to the end of the temp TextBlock.
                '   Done by building a string and appending it to
                '   the temp string.
                If item.RightParentheses > 0 Then
                    Dim parenthesisText As String = String.Empty
                    ' RightParentheses of 1 appends " ) ". The counts across all items must
                    ' balance for the final clause to be valid.
                    For i As Integer = 0 To item.RightParentheses - 1
                        parenthesisText += " ) "
                    Next
                    temp += parenthesisText
                End If

                ' Each item's logical operator is written after its own predicate, linking it to
                ' the next item. For example, A with And followed by B with None gives "A AND B".
                ' An empty predicate adds no operator.
                Select Case item.LogicalOperator
                    Case LogicalOperator.And
                        res = res + temp + IIf(temp = "", "", " AND ")
                    Case LogicalOperator.Or
                        res = res + temp + IIf(temp = "", "", " OR ")
                    Case LogicalOperator.None
                        res += (temp)
                End Select

            Next
            ' Spaces are stripped from the custom table's name to form table names. "Sub Table"
            ' yields CONTACT_SubTable aliased cd, joined to SubTable on SubTableID and correlated
            ' to the outer CONTACT row by CONTACTID.
            res = ("EXISTS(SELECT 1 " & _
            " FROM CONTACT_" + customOwnerTable.Replace(" ", "") + " cd INNER JOIN " + customOwnerTable.Replace(" ", "") + " ON cd." + customOwnerTable.Replace(" ", "") + "ID = " + customOwnerTable.Replace(" ", "") + "." + customOwnerTable.Replace(" ", "") + "ID " & _
            " WHERE cd.CONTACTID = CONTACT.CONTACTID AND " + res + ")")

            Return res

        Catch ex As Exception
            ' The error is logged under this method's name, and control then falls through to the
            ' empty return below.
            Gallanex.Common.Utilities.LogError.Write(ex, "ConvertACTCriteriatoSQLWhereStringCustom")
        End Try
        ' Reached only after the Catch. The early blank-value exit returns String.Empty directly
        ' from inside the loop.
        Return String.Empty
    End Function

End Class
