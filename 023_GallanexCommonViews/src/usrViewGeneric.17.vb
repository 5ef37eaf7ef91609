' Turns an array of filter criteria into the text of a SQL-style WHERE clause for this control.
' For each criterion the code first resolves the column: a field descriptor, looked up by the host
' table or else by the column's own table, gives an alias and a field data type. That type picks
' which family of operator handling builds the condition. Date-typed handling produces day-bounded
' ranges formatted as yyyy/MM/dd, while the other types get quoted equality, comparison or LIKE
' patterns. Each criterion's parenthesis counts and AND/OR connector are added around and after
' its text, and the pieces are joined in array order, with HostTableName, HostFramework,
' EntityName and EntityManager shaping the result.
Imports Act.Framework.Companies
Imports Act.Framework.Contacts
Imports Act.Framework.Groups
Imports Act.Framework.Database
Imports Act.Framework.Lookups
Imports Act.Framework.MutableEntities
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Data
Imports Gallanex.Common.Utilities

Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl


#Region " Private Functions "

    ''' <summary>
    ''' Builds the filter text by walking the criteria in order. Each criterion becomes one
    ''' condition, wrapped in its own parenthesis counts and followed by the AND or OR it carries.
    ''' The caller gets an empty string in two cases: any criterion other than an is-empty or
    ''' is-not-empty one has a blank first value, or any step throws.
    ''' </summary>
    Private Function ConvertACTCriteriatoSQLWhereString(ByVal criteriaItems() As Criteria) As String
        ' Every failure inside the loop lands in the catch below, which logs it and returns an
        ' empty string rather than a partial filter; this includes a Date.Parse or integer
        ' conversion of a value that is not a date or number.
        Try
            ' Accumulates the finished clause; each criterion's text and its trailing connector
            ' are appended in array order.
            Dim oRet As String = String.Empty
            Dim sCurrentCritText As String = String.Empty
            For Each c As Criteria In criteriaItems
                Dim s1 As String = ""
                Dim s2 As String = ""
                Dim sLogical As String = String.Empty
                ' Reset for each criterion so the operator branches start from empty text; an
                ' operator value that no branch matches leaves it empty, so that row adds nothing
                ' but its parentheses.
                sCurrentCritText = String.Empty

                ' Both values become trimmed copies used for the blank check, TODAY matching and
                ' quoted literals; several date branches still parse the untrimmed c.Value
                ' directly.
                If Not c.Value Is Nothing Then
                    s1 = c.Value.ToString.Trim
                End If

                If Not c.Value2 Is Nothing Then
                    s2 = c.Value2.ToString.Trim
                End If

                ' Outside the is-empty and is-not-empty operators, one blank first value throws away
                ' everything built so far, not just this row. An
                ' incomplete row therefore yields no filter at all rather than a partial one.
                If s1 = String.Empty AndAlso c.Operator <> CType(100, OperatorEnum) AndAlso c.Operator <> CType(101, OperatorEnum) Then
                    ' Assigning to the function name and then exiting returns the empty string at
                    ' once, without logging.
                    ConvertACTCriteriatoSQLWhereString = String.Empty
                    Exit Function
                End If

                'Step1: Get System field Alias & FieldType.
                Dim columnAlias As String = Nothing
                ' Default type used when no descriptor is found; it is not in the 10–13 set, so
                ' such a column falls through to the generic operator handling below.
                Dim aType As FieldDataType = CType(1, FieldDataType)
                ' The first lookup keys on the table this control hosts, not on the criterion
                ' column's own table; only when the host table is none of the four handled ones
                ' does the Else branch fall back to the column's table name.
                Select Case Me.HostTableName

                    Case ACTData.ACTTableName.Contacts
                        Dim cDescriptor As ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY(c.Column.DisplayName, Me.HostFramework)
                        If Not cDescriptor Is Nothing Then
                            ' A descriptor without an alias falls back to its column name, except
                            ' that the three user-name columns are renamed to fixed names;
                            ' upper-casing both sides makes the match case-insensitive.
                            If cDescriptor.Alias = Nothing Then
                                Select Case cDescriptor.ColumnName.ToUpper
                                    Case "MANAGERUSERNAME".ToUpper
                                        columnAlias = "Record_Manager"
                                    Case "EDITUSERNAME".ToUpper
                                        columnAlias = "LAST_EDITED_BY"
                                    Case "CREATEUSERNAME".ToUpper
                                        columnAlias = "RECORD_CREATOR"
                                    Case Else
                                        columnAlias = cDescriptor.ColumnName
                                End Select
                            Else
                                columnAlias = cDescriptor.Alias
                            End If

                            ' The descriptor's field type drives the large Select below; a
                            ' descriptor of Nothing leaves both alias and type at their defaults.
                            aType = cDescriptor.ACTFieldType
                        End If

                    Case ACTData.ACTTableName.Companies
                        Dim cDescriptor As CompanyFieldDescriptor = Companies.GetCompanyFieldDescriptorByANY(c.Column.DisplayName, Me.HostFramework)
                        If Not cDescriptor Is Nothing Then
                            If cDescriptor.Alias = Nothing Then
                                Select Case cDescriptor.ColumnName.ToUpper
                                    Case "MANAGERUSERNAME".ToUpper
                                        columnAlias = "Record_Manager"
                                    Case "EDITUSERNAME".ToUpper
                                        columnAlias = "LAST_EDITED_BY"
                                    Case "CREATEUSERNAME".ToUpper
                                        columnAlias = "RECORD_CREATOR"
                                    Case Else
                                        columnAlias = cDescriptor.ColumnName

                                End Select
                            Else
                                columnAlias = cDescriptor.Alias
                            End If

                            aType = cDescriptor.ACTFieldType
                        End If

                    Case ACTData.ACTTableName.Groups
                        Dim cDescriptor As GroupFieldDescriptor = Gallanex.Common.Classes.Groups.GetGroupFieldDescriptorByANY(c.Column.DisplayName, Me.HostFramework)
                        If Not cDescriptor Is Nothing Then
                            If cDescriptor.Alias = Nothing Then
                                Select Case cDescriptor.ColumnName.ToUpper
                                    Case "MANAGERUSERNAME".ToUpper
                                        columnAlias = "Record_Manager"
                                    Case "EDITUSERNAME".ToUpper
                                        columnAlias = "LAST_EDITED_BY"
                                    Case "CREATEUSERNAME".ToUpper
                                        columnAlias = "RECORD_CREATOR"
                                    Case Else
                                        columnAlias = cDescriptor.ColumnName
                                End Select
                            Else
                                columnAlias = cDescriptor.Alias
                            End If
                            aType = cDescriptor.ACTFieldType
                        End If


                    Case ACTData.ACTTableName.Opportunities

                        ' Opportunities use the mutable-entity lookup, which takes the framework
                        ' first and the display name second, the reverse order of the other three
                        ' lookups.
                        Dim d As MutableEntityFieldDescriptor = Opportunities.GetOpportunityFieldDescriptorByANYMutable(Me.HostFramework, c.Column.DisplayName)
                        If Not d Is Nothing Then
                            If d.Alias = Nothing Then
                                Select Case d.ColumnName.ToUpper
                                    Case "MANAGERUSERNAME".ToUpper
                                        columnAlias = "Record_Manager"
                                    Case "EDITUSERNAME".ToUpper
                                        columnAlias = "LAST_EDITED_BY"
                                    Case "CREATEUSERNAME".ToUpper
                                        columnAlias = "RECORD_CREATOR"
                                    Case Else
                                        columnAlias = d.ColumnName
                                End Select

                            Else
                                columnAlias = d.Alias
                            End If

                            aType = d.ACTFieldType

                        End If

                    Case Else

                        ' Fallback by the column's own table name, compared upper-cased. Unlike
                        ' the branches above, this path takes the alias as is with no column-name
                        ' fallback, so a descriptor without an alias leaves columnAlias Nothing
                        ' and the converted name built below is kept.
                        Select Case c.Column.Table.Name.ToString.ToUpper
                            Case "tbl_Contact".ToUpper
                                Dim cDescriptor As ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY(c.Column.DisplayName, Me.HostFramework)
                                If Not cDescriptor Is Nothing Then
                                    columnAlias = cDescriptor.Alias
                                    aType = cDescriptor.ACTFieldType
                                End If

                            Case "tbl_Company".ToUpper
                                Dim cDescriptor As CompanyFieldDescriptor = Companies.GetCompanyFieldDescriptorByANY(c.Column.DisplayName, Me.HostFramework)
                                If Not cDescriptor Is Nothing Then
                                    columnAlias = cDescriptor.Alias
                                    aType = cDescriptor.ACTFieldType
                                End If

                            Case "tbl_group".ToUpper
                                Dim cDescriptor As GroupFieldDescriptor = Groups.GetGroupFieldDescriptorByANY(c.Column.DisplayName, Me.HostFramework)
                                If Not cDescriptor Is Nothing Then
                                    columnAlias = cDescriptor.Alias
                                    aType = cDescriptor.ACTFieldType
                                End If
                            Case "tbl_Opportunity".ToUpper

                                Dim d As MutableEntityFieldDescriptor = Opportunities.GetOpportunityFieldDescriptorByANYMutable(Me.HostFramework, c.Column.DisplayName)
                                If Not d Is Nothing Then
                                    columnAlias = d.Alias
                                    aType = d.ACTFieldType
                                End If

                        End Select

                End Select
                '' Get DisplayName of the column 
                Dim sDisplayName As String = c.Column.DisplayName
                ' Tries to replace the display name with the descriptor's alias. If a lookup
                ' returns Nothing, the member access throws, the empty catch swallows it, and the
                ' original display name is kept. This switch compares the column's table name with
                ' the table constants, unlike the host-table switch above.
                Try
                    Select Case c.Column.Table.Name
                        Case ACTData.ACTTableName.Contacts
                            sDisplayName = Contacts.GetContactFieldDescriptorByANY(c.Column.DisplayName, Me.HostFramework).Alias
                        Case ACTData.ACTTableName.Groups
                            sDisplayName = Groups.GetGroupFieldDescriptorByANY(c.Column.DisplayName, Me.HostFramework).Alias
                        Case ACTData.ACTTableName.Companies
                            sDisplayName = Companies.GetCompanyFieldDescriptorByANY(c.Column.DisplayName, Me.HostFramework).Alias
                        Case ACTData.ACTTableName.Opportunities
                            sDisplayName = Opportunities.GetOpportunityFieldDescriptorByANY(c.Column.DisplayName, Me.HostFramework).Alias
                    End Select

                Catch ex As Exception
                    ' do nothing

                End Try

                ' Default column expression, built from the entity name plus the display name with
                ' a fixed type argument; it survives only when no alias was resolved.
                Dim colName As String = SQL.ConvertDataMemberForOLEDB2(Me.HostTableName, Me.EntityName, c.Column.Entity.Name & " " & sDisplayName, CType(1, FieldDataType), False, Me.EntityManager)
                '' If System Fields
                If Not columnAlias Is Nothing Then
                    ' A resolved alias wins over the converted name and is bracketed as
                    ' [entity].[alias].
                    colName = "[" & c.Column.Entity.Name & "].[" & columnAlias & "]"
                End If

                ' Field types 10, 11, 12 and 13 take the branch where values are parsed with
                ' Date.Parse and compared as day-bounded yyyy/MM/dd strings. Every other type,
                ' including the default 1, takes the Case Else branch further down.
                Select Case CType(aType, FieldDataType)
                    Case CType(10, FieldDataType), CType(11, FieldDataType), CType(12, FieldDataType), CType(13, FieldDataType)
                        ' Operators 0 through 3 all build the same one-day window. A value for day
                        ' D gives col >= D AND col < D+1, so any time on that day matches; the
                        ' literal TODAY, matched in any letter case, uses GetSQLDate("1") instead.
                        If c.Operator = CType(1, OperatorEnum) Or c.Operator = CType(2, OperatorEnum) Or c.Operator = CType(0, OperatorEnum) Or c.Operator = CType(3, OperatorEnum) Then
                            Select Case s1.ToUpper
                                Case "TODAY"
                                    sCurrentCritText = "(" & colName & " " & GetSQLDate("1") & ")"
                                Case Else
                                    ' Date.Parse follows the current culture, and a value it
                                    ' cannot parse throws, which ends the whole method in an empty
                                    ' result.
                                    sCurrentCritText = "(" & colName & "  >= '" & Date.Parse(c.Value.ToString).ToString("yyyy/MM/dd") & "' AND " & colName & "<'" & Date.Parse(c.Value.ToString).AddDays(1).ToString("yyyy/MM/dd") & "')"
                            End Select

                        ElseIf c.Operator = CType(14, OperatorEnum) Then
                            Select Case s1.ToUpper
                                Case "TODAY"
                                    ' The complement of the one-day window, taken from the
                                    ' client's clock: rows before today's midnight, or from
                                    ' tomorrow's midnight on.
                                    sCurrentCritText = "(" & colName & "  < '" & Now.Date.ToString("yyyy/MM/dd") & "' OR " & colName & " >= '" & Now.Date.AddDays(1).ToString("yyyy/MM/dd") & "') "

                                Case Else
                                    sCurrentCritText = "(" & colName & "  < '" & Date.Parse(c.Value.ToString).ToString("yyyy/MM/dd") & "' OR " & colName & ">='" & Date.Parse(c.Value.ToString).AddDays(1).ToString("yyyy/MM/dd") & "')"
                            End Select

                        ElseIf c.Operator = CType(4, OperatorEnum) Then
                            Select Case s1.ToUpper
                                Case "TODAY"
                                    sCurrentCritText = "(" & colName & "  < '" & Now.Date.ToString("yyyy/MM/dd") & "' OR " & colName & " >= '" & Now.Date.AddDays(1).ToString("yyyy/MM/dd") & "') "

                                Case Else
                                    ' Outside TODAY, a value that IsDate rejects is written as a
                                    ' quoted literal with single quotes doubled, so O'Neil becomes
                                    ' O''Neil; a date value is compared to its yyyy/MM/dd string.
                                    If IsDate(c.Value) Then

                                        sCurrentCritText = "(" & colName & "!='" & Date.Parse(c.Value.ToString).ToString("yyyy/MM/dd") & "')"

                                    Else
                                        sCurrentCritText = "(" & colName & "!='" & c.Value.ToString.Replace("'", "''") & "')"
                                    End If

                            End Select

                        ElseIf c.Operator = CType(5, OperatorEnum) Then

                            Select Case s1.ToUpper
                                Case "TODAY"
                                    ' Operator 5 skips past the whole given day: TODAY or a date D
                                    ' becomes col >= D+1.
                                    sCurrentCritText = colName & " >= '" & Now.Date.AddDays(1).ToString("yyyy/MM/dd") & "'"

                                Case Else
                                    If IsDate(c.Value) Then

                                        sCurrentCritText = "(" & colName & ">='" & Date.Parse(c.Value.ToString).AddDays(1).ToString("yyyy/MM/dd") & "')"

                                    Else
                                        sCurrentCritText = "(" & colName & ">='" & c.Value.ToString.Replace("'", "''") & "')"
                                    End If
                            End Select

                        ElseIf c.Operator = CType(10, OperatorEnum) Then
                            ' Operators 10 and 6 both produce col >= D from the start of the given
                            ' day; only 6's TODAY form is written without surrounding parentheses.
                            Select Case s1.ToUpper
                                Case "TODAY"
                                    sCurrentCritText = "(" & colName & " >= '" & Now.Date.ToString("yyyy/MM/dd") & "')"
                                Case Else
                                    If IsDate(c.Value) Then
                                        sCurrentCritText = "(" & colName & ">='" & Date.Parse(c.Value.ToString).ToString("yyyy/MM/dd") & "')"
                                    Else
                                        sCurrentCritText = "(" & colName & ">='" & c.Value.ToString.Replace("'", "''") & "')"
                                    End If
                            End Select

                        ElseIf c.Operator = CType(6, OperatorEnum) Then
                            Select Case s1.ToUpper
                                Case "TODAY"
                                    sCurrentCritText = colName & " >= '" & Now.Date.ToString("yyyy/MM/dd") & "'"
                                Case Else
                                    If IsDate(c.Value) Then
                                        sCurrentCritText = "(" & colName & " >= '" & Date.Parse(c.Value.ToString).ToString("yyyy/MM/dd") & "')"
                                    Else
                                        sCurrentCritText = "(" & colName & ">='" & c.Value.ToString.Replace("'", "''") & "')"
                                    End If
                            End Select
                        ElseIf c.Operator = CType(11, OperatorEnum) Then
                            Select Case s1.ToUpper
                                Case "TODAY"
                                    sCurrentCritText = "(" & colName & " < '" & Now.Date.AddDays(1).ToString("yyyy/MM/dd") & "')"
                                Case Else
                                    If IsDate(c.Value) Then
                                        ' Operator 11 includes the whole of day D by bounding with
                                        ' col < D+1; a non-date value instead uses <= on the raw
                                        ' literal.
                                        sCurrentCritText = "(" & colName & "<'" & Date.Parse(c.Value.ToString).AddDays(1).ToString("yyyy/MM/dd") & "')"
                                    Else
                                        sCurrentCritText = "(" & colName & "<='" & c.Value.ToString.Replace("'", "''") & "')"
                                    End If
                            End Select

                        ElseIf c.Operator = CType(7, OperatorEnum) Then

                            ' Operator 7 keeps only what falls strictly before the start of the
                            ' given day.
                            Select Case s1.ToUpper
                                Case "TODAY"
                                    sCurrentCritText = colName & "< '" & Now.Date.ToString("yyyy/MM/dd") & "'"
                                Case Else
                                    sCurrentCritText = colName & "< '" & Date.Parse(c.Value.ToString).ToString("yyyy/MM/dd") & "'"
                            End Select

                        ElseIf c.Operator = CType(8, OperatorEnum) Then
                            ' Operator 8 runs through the end of the given day, bounding with col
                            ' < D+1.
                            Select Case s1.ToUpper
                                Case "TODAY"
                                    sCurrentCritText = colName & " < '" & Now.Date.AddDays(1).ToString("yyyy/MM/dd") & "'"
                                Case Else
                                    sCurrentCritText = colName & " < '" & Date.Parse(c.Value.ToString).AddDays(1).ToString("yyyy/MM/dd") & "'"
                            End Select

                        ElseIf c.Operator = CType(9, OperatorEnum) Then
                            ' Range from the start of the first value's day through the end of the
                            ' second's: values D1 and D2 give col >= D1 AND col < D2+1. A Value2
                            ' of Nothing throws here, because the blank check above only looks at
                            ' the first value.
                            sCurrentCritText = colName & ">= '" & Date.Parse(c.Value.ToString).ToString("yyyy/MM/dd") & "' AND " & colName & "< '" & Date.Parse(c.Value2.ToString).AddDays(1).ToString("yyyy/MM/dd") & "'"

                        ElseIf c.Operator = CType(101, OperatorEnum) Then
                            ' In this branch, operators 101 and 100 test for null alone, with no
                            ' empty-string check.
                            sCurrentCritText = colName & " Is Null "

                        ElseIf c.Operator = CType(100, OperatorEnum) Then
                            sCurrentCritText = colName & " Is not Null "

                        ElseIf c.Operator = CType(18, OperatorEnum) Then
                            ' Operators 18, 17 and 19 compare one DATEPART of the column to Val of
                            ' the value; Val reads leading digits, so "15th" gives 15 and text
                            ' with no leading digits gives 0.
                            sCurrentCritText = " DATEPART(DAY, " & colName & ") =" & Val(c.Value.ToString)

                        ElseIf c.Operator = CType(17, OperatorEnum) Then
                            sCurrentCritText = " DATEPART(MONTH, " & colName & ") =" & Val(c.Value.ToString)

                        ElseIf c.Operator = CType(19, OperatorEnum) Then
                            sCurrentCritText = " DATEPART(YEAR, " & colName & ") =" & Val(c.Value.ToString)


                        ElseIf c.Operator = CType(15, OperatorEnum) Then

                            Select Case s1.ToUpper
                                Case "TODAY"
                                    sCurrentCritText = "(" & colName & "  < '" & Now.Date.ToString("yyyy/MM/dd") & "' OR " & colName & " >= '" & Now.Date.AddDays(1).ToString("yyyy/MM/dd") & "') "
                                Case Else
                                    ' Operator 15 with a date gives col < D. With a number N, the
                                    ' comparison runs on the server clock instead: N = 30 gives
                                    ' col < CAST(DateAdd(dd, -30, GetDate()) AS Date).
                                    If IsDate(c.Value.ToString) Then
                                        sCurrentCritText = colName & "< '" & Date.Parse(c.Value.ToString).ToString("yyyy/MM/dd") & "'"
                                    Else
                                        sCurrentCritText = colName & "< CAST(DateAdd(dd, -" & Val(c.Value.ToString) & " , GetDate()) AS Date)"
                                    End If
                            End Select

                        ElseIf c.Operator = CType(12, OperatorEnum) Then
                            ' Keeps what lies outside the last N days through the end of today,
                            ' using the client clock. N = 7 gives col < today-7 OR col >= tomorrow.
                            ' A non-integer value throws and ends in an empty result.
                            sCurrentCritText = "(" & colName & "< '" & Now.Date.AddDays(-CType(c.Value, Integer)).ToString("yyyy/MM/dd") & "' OR " & colName & ">= '" & Now.Date.AddDays(1).ToString("yyyy/MM/dd") & "')"

                        ElseIf c.Operator = CType(16, OperatorEnum) Then
                            ' Operator 16 keeps values after the day N days from the server's
                            ' today; N = 5 gives col > CAST(DateAdd(dd, 5, GetDate()) AS Date).
                            sCurrentCritText = colName & " > CAST(DateAdd(dd, " & Val(c.Value.ToString) & " , GetDate()) AS Date)"

                        ElseIf c.Operator = CType(13, OperatorEnum) Then
                            ' Covers the next N days from today's midnight. N = 3 gives
                            ' col >= today AND col < today+4.
                            sCurrentCritText = colName & ">= '" & Now.Date.ToString("yyyy/MM/dd") & "' AND " & colName & "< '" & Now.Date.AddDays(CType(c.Value, Integer) + 1).ToString("yyyy/MM/dd") & "'"
                        End If

                    Case Else
                        ' In this generic branch, the pattern operators 1, 2 and 0 put a % after,
                        ' before, or on both sides of the escaped value; field type 0 turns each
                        ' of them into exact equality instead.
                        If c.Operator = CType(1, OperatorEnum) Then
                            Select Case aType
                                Case CType(0, FieldDataType)
                                    sCurrentCritText = colName & " = '" & s1.Replace("'", "''") & "'"

                                Case CType(7, FieldDataType), CType(8, FieldDataType), CType(9, FieldDataType)
                                    ' Types 7, 8 and 9 are wrapped in convert(col,
                                    ' 'System.String') before the LIKE, so the pattern applies to
                                    ' their text form.
                                    sCurrentCritText = " convert(" & colName & ", 'System.String') like '" & s1.Replace("'", "''") & "%'"
                                Case Else
                                    sCurrentCritText = colName & " like '" & s1.Replace("'", "''") & "%'"
                            End Select

                        ElseIf c.Operator = CType(2, OperatorEnum) Then

                            Select Case aType
                                Case CType(0, FieldDataType)
                                    sCurrentCritText = colName & " = '" & s1.Replace("'", "''") & "'"

                                Case CType(7, FieldDataType), CType(8, FieldDataType), CType(9, FieldDataType)
                                    sCurrentCritText = " convert(" & colName & ", 'System.String') like '%" & s1.Replace("'", "''") & "'"
                                Case Else
                                    sCurrentCritText = colName & " like '%" & s1.Replace("'", "''") & "'"
                            End Select

                        ElseIf c.Operator = CType(0, OperatorEnum) Then

                            Select Case aType
                                Case CType(0, FieldDataType)
                                    sCurrentCritText = colName & " = '" & s1.Replace("'", "''") & "'"

                                Case CType(7, FieldDataType), CType(8, FieldDataType), CType(9, FieldDataType)
                                    sCurrentCritText = " convert(" & colName & ", 'System.String') like '%" & s1.Replace("'", "''") & "%'"
                                Case Else
                                    sCurrentCritText = colName & " like '%" & s1.Replace("'", "''") & "%'"
                            End Select

                        ElseIf c.Operator = CType(14, OperatorEnum) Then

                            Select Case aType
                                Case CType(0, FieldDataType)
                                    sCurrentCritText = colName & " <> '" & s1.Replace("'", "''") & "'"

                                Case CType(7, FieldDataType), CType(8, FieldDataType), CType(9, FieldDataType)
                                    sCurrentCritText = " convert(" & colName & ", 'System.String') not like '%" & s1.Replace("'", "''") & "%'"
                                Case Else
                                    ' The negated pattern adds OR col IS NULL so that rows with no
                                    ' value still count as not containing the text.
                                    sCurrentCritText = "( " & colName & " not like '%" & s1.Replace("'", "''") & "%' OR " & colName & " IS NULL )"
                            End Select

                        ElseIf c.Operator = CType(3, OperatorEnum) Then
                            sCurrentCritText = colName & "='" & s1.Replace("'", "''") & "'"

                        ElseIf c.Operator = CType(4, OperatorEnum) Then
                            sCurrentCritText = colName & " <> '" & s1.Replace("'", "''") & "' "
                        ElseIf c.Operator = CType(5, OperatorEnum) Then
                            ' Operator 5 is a strict greater-than, except for type 0, where it
                            ' becomes equality like the pattern operators.
                            If aType = CType(0, FieldDataType) Then
                                sCurrentCritText = colName & " = '" & s1.Replace("'", "''") & "'"

                            Else
                                sCurrentCritText = colName & " > '" & s1.Replace("'", "''") & "'"
                            End If
                        ElseIf c.Operator = CType(6, OperatorEnum) Then
                            sCurrentCritText = colName & " >= '" & s1.Replace("'", "''") & "'"

                        ElseIf c.Operator = CType(7, OperatorEnum) Then
                            sCurrentCritText = colName & " < '" & s1.Replace("'", "''") & "'"
                        ElseIf c.Operator = CType(8, OperatorEnum) Then
                            ' The &= appends to text that was reset to empty at the top of the
                            ' loop, so the result is the same as plain assignment.
                            sCurrentCritText &= colName & " <= '" & s1.Replace("'", "''") & "'"
                        ElseIf c.Operator = CType(101, OperatorEnum) Then
                            sCurrentCritText = colName & " IS NULL "
                            ' Types 8, 9 and 7 keep the bare IS NULL set just above; every other
                            ' type also treats an empty N'' string as empty.
                            Select Case aType
                                Case CType(8, FieldDataType), CType(9, FieldDataType), CType(7, FieldDataType)
                                Case Else
                                    sCurrentCritText = "(" & colName & " IS NULL OR " & colName & " = N'')"

                            End Select
                        ElseIf c.Operator = CType(100, OperatorEnum) Then
                            sCurrentCritText = colName & " IS NOT NULL "
                            Select Case aType
                                Case CType(8, FieldDataType), CType(9, FieldDataType), CType(7, FieldDataType)
                                Case Else
                                    ' Likewise, other types need a value that is both non-null and
                                    ' greater than N'', which drops empty strings.
                                    sCurrentCritText = "(" & colName & " IS NOT NULL AND " & colName & " > N'' )"
                            End Select

                        ElseIf c.Operator = CType(9, OperatorEnum) Then
                            Select Case aType
                                Case CType(0, FieldDataType)
                                    sCurrentCritText = colName & " = '" & s1.Replace("'", "''") & "'"
                                Case Else
                                    ' Inclusive range over both trimmed values: s1 = A and s2 = M
                                    ' gives col >= 'A' AND col <= 'M'. For type 0, only the first
                                    ' value is used, as equality.
                                    sCurrentCritText = colName & " >= '" & s1.Replace("'", "''") & "' AND  " & colName & " <= '" & s2.Replace("'", "''") & "'"

                            End Select

                        End If

                End Select

                ' LeftParentheses 2 prefixes " (  ( " to the condition. The counts come straight
                ' from each criterion, so grouping across several rows is expressed by spreading
                ' opens and closes over them.
                If c.LeftParentheses > 0 Then
                    Dim d As String = String.Empty
                    For i As Integer = 0 To c.LeftParentheses - 1
                        d &= " ( "
                    Next
                    sCurrentCritText = d & sCurrentCritText
                End If

                ' Closing parentheses follow the condition but come before the connector, so a
                ' group closes before the AND or OR that joins it to the next row.
                If c.RightParentheses > 0 Then
                    Dim d As String = String.Empty
                    For i As Integer = 0 To c.RightParentheses - 1
                        d &= " ) "
                    Next
                    sCurrentCritText = sCurrentCritText & d

                End If
                ' The connector is written after this criterion's text and so joins it to the next
                ' one. None adds nothing, and a LogicalOperator value outside these three cases
                ' drops the criterion's text entirely.
                Select Case c.LogicalOperator

                    Case LogicalOperator.And
                        ' IIf skips the connector when the text is empty, which happens only when
                        ' no operator branch matched and no parentheses were added.
                        oRet = oRet & sCurrentCritText & IIf(sCurrentCritText = "", "", " AND ")

                    Case LogicalOperator.Or
                        oRet = oRet & sCurrentCritText & IIf(sCurrentCritText = "", "", " OR ")

                    Case LogicalOperator.None
                        oRet = oRet & sCurrentCritText

                End Select
            Next
            ' An empty array reaches here with an empty string. A Nothing array throws at the loop
            ' and ends in the catch, which also yields an empty string.
            Return oRet

        Catch ex As Exception
            ' Logs under the method's name and then falls through to the empty return below.
            LogError.Write(ex, "ConvertACTCriteriatoSQLWhereString")

        End Try
        ' Reached only after a caught exception.
        Return String.Empty

    End Function


#End Region

End Class
