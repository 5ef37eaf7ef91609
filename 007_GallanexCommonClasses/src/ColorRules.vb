' Seeds caller-supplied DataTables with default color-rule rows, with one shared method per record
' type in the nested AddDefaultRules class. Each row is created with dt.NewRow, filled by column
' name and attached with dt.Rows.Add, so dt must already define every column a block writes, or
' that block throws. Only ContactTable and CustomTable add rows, and the other methods leave dt as
' it was. ContactTable isolates each rule in its own Try and swallows failures, while CustomTable
' runs both rules in one Try and rethrows to the caller.
Imports Act.Framework

Public Class ColorRules
    ''' <summary>
    ''' Groups the seeding methods so callers reach them as ColorRules.AddDefaultRules.ContactTable
    ''' and so on. It holds no state, so calls may come in any order, but repeated calls append
    ''' duplicate rows.
    ''' </summary>
    Public Class AddDefaultRules

        ''' <summary>
        ''' Leaves dt unchanged.
        ''' </summary>
        Public Shared Sub ActivityTable(ByVal dt As DataTable)

        End Sub

        ''' <summary>
        ''' Appends up to four contact rules: city, zip code, state and department. Each rule sits
        ''' in its own Try, so a failure in one, such as a missing column or a failed descriptor
        ''' lookup, drops only that rule and the rest are still tried. If HostFramework is Nothing,
        ''' every lookup throws and is swallowed, so dt gets no rows and the caller sees no error.
        ''' </summary>
        Public Shared Sub ContactTable(ByVal dt As DataTable, ByVal HostFramework As Act.Framework.ActFramework)
            Dim dr As DataRow
            Dim fieldDesc As Act.Framework.Contacts.ContactFieldDescriptor

            Try
                ' The lookup runs before NewRow, so if TBL_CONTACT.BUSINESS_CITY cannot be
                ' resolved, this rule's row is never built.
                fieldDesc = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_CITY", True)

                ' NewRow gives a detached row with dt's schema, and the row joins the table only
                ' at Rows.Add. An exception while filling it therefore leaves dt untouched for
                ' this rule.
                dr = dt.NewRow
                dr("AllowMerge") = True
                dr("Column2") = "CONTACT CITY"
                dr("ConditionOperator") = 8
                dr("isEnabled") = True
                ' Colors go in as strings, while the blend and font-size values are numbers. The
                ' column types of dt decide each conversion, and a value that cannot be converted
                ' throws, which skips this rule.
                dr("FormatStyle_Appearance") = "Empty"
                dr("FormatStyle_BackColor") = "-16192"
                dr("FormatStyle_BackColorGradient") = "0"
                dr("FormatStyle_BackgroundGradientMode") = 0
                dr("FormatStyle_Blend") = -1
                dr("FormatStyle_BlendGradient") = -1
                dr("FormatStyle_Font") = "Arial"
                dr("FormatStyle_FontSize") = 8
                dr("FormatStyle_FontBold") = False
                dr("FormatStyle_FontItalic") = False
                dr("FormatStyle_FontStrikeout") = False
                dr("FormatStyle_FontUnderline") = False
                dr("FormatStyle_ForeColor") = "-16777216"
                ' Key holds the rule's readable label, and Value1 holds the value compared
                ' against, here the city text.
                dr("Key") = "City = New York"
                dr("Value1") = "New York"
                dr("FilterType") = "VALUE"
                dr("FilterDateFrom") = 0
                dr("FilterDateTo") = 0
                dr("FilterNumeric") = 0
                dr("FilterString") = ""

                dt.Rows.Add(dr)
            Catch ex As Exception

            End Try

            Try
                ' Same pattern as the city rule, but this block also writes TargetColumn, so dt
                ' must have that column or the zip-code rule alone is dropped.
                fieldDesc = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_POSTALCODE", True)

                dr = dt.NewRow
                dr("AllowMerge") = True
                dr("Column2") = "CONTACT ZIP CODE"
                dr("ConditionOperator") = 14
                dr("isEnabled") = True
                dr("FormatStyle_Appearance") = "Empty"
                dr("FormatStyle_BackColor") = "-4128769"
                dr("FormatStyle_BackColorGradient") = "0"
                dr("FormatStyle_BackgroundGradientMode") = 0
                dr("FormatStyle_Blend") = -1
                dr("FormatStyle_BlendGradient") = -1
                dr("FormatStyle_Font") = "Arial"
                dr("FormatStyle_FontSize") = 8
                dr("FormatStyle_FontBold") = False
                dr("FormatStyle_FontItalic") = False
                dr("FormatStyle_FontStrikeout") = False
                dr("FormatStyle_FontUnderline") = False
                dr("FormatStyle_ForeColor") = "-16777216"
                ' Value1 is an empty string, in line with what the Key label describes.
                dr("Key") = "Zip Code is Empty"
                dr("Value1") = ""
                dr("FilterType") = "VALUE"
                dr("TargetColumn") = ""
                dr("FilterDateFrom") = 0
                dr("FilterDateTo") = 0
                dr("FilterNumeric") = 0
                dr("FilterString") = ""

                dt.Rows.Add(dr)
            Catch ex As Exception
            End Try

            Try
                fieldDesc = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_STATE", True)

                dr = dt.NewRow
                dr("AllowMerge") = True
                dr("Column2") = "CONTACT STATE"
                dr("ConditionOperator") = 8
                dr("isEnabled") = True
                dr("FormatStyle_Appearance") = "Empty"
                dr("FormatStyle_BackColor") = "-64"
                dr("FormatStyle_BackColorGradient") = "0"
                dr("FormatStyle_BackgroundGradientMode") = 0
                dr("FormatStyle_Blend") = -1
                dr("FormatStyle_BlendGradient") = -1
                dr("FormatStyle_Font") = "Arial"
                dr("FormatStyle_FontSize") = 8
                dr("FormatStyle_FontBold") = False
                dr("FormatStyle_FontItalic") = False
                dr("FormatStyle_FontStrikeout") = False
                dr("FormatStyle_FontUnderline") = False
                dr("FormatStyle_ForeColor") = "-16777216"
                dr("Key") = "CA California Contacts"
                dr("Value1") = "CA"
                dr("FilterType") = "VALUE"
                dr("FilterDateFrom") = 0
                dr("FilterDateTo") = 0
                dr("FilterNumeric") = 0
                dr("FilterString") = ""
                dt.Rows.Add(dr)

            Catch ex As Exception

            End Try

            Try
                fieldDesc = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.DEPARTMENT", True)

                ' Unlike the other three contact rules, this one writes FormatStyle_Key,
                ' TargetColumn and Value2 but not the Filter date, numeric or string columns.
                ' Those columns keep whatever default dt defines for new rows.
                dr = dt.NewRow
                dr("AllowMerge") = True
                dr("Column2") = "CONTACT DEPATMENT"
                dr("ConditionOperator") = 8
                dr("isEnabled") = True
                dr("FormatStyle_Appearance") = "Empty"
                dr("FormatStyle_BackColor") = "-4128832"
                dr("FormatStyle_BackColorGradient") = "0"
                dr("FormatStyle_BackgroundGradientMode") = 0
                dr("FormatStyle_Blend") = -1
                dr("FormatStyle_BlendGradient") = -1
                dr("FormatStyle_Font") = "Arial"
                dr("FormatStyle_FontSize") = 8
                dr("FormatStyle_FontBold") = False
                dr("FormatStyle_FontItalic") = False
                dr("FormatStyle_FontStrikeout") = False
                dr("FormatStyle_FontUnderline") = False
                dr("FormatStyle_ForeColor") = "-16777216"
                dr("FormatStyle_Key") = ""
                dr("Key") = "Department = Sales"
                dr("TargetColumn") = "CONTACT Department"
                dr("Value1") = "Sales"
                dr("Value2") = ""
                dr("FilterType") = "VALUE"
                dt.Rows.Add(dr)

            Catch ex As Exception

            End Try
        End Sub

        ''' <summary>
        ''' Leaves dt unchanged.
        ''' </summary>
        Public Shared Sub ContactContactTable(ByVal dt As DataTable)

        End Sub

        ''' <summary>
        ''' Appends two rules whose Column2 names are built from EntityName. For example, EntityName
        ''' "Project" gives "Project Completed" and "Project Create Date". Both rows share one Try,
        ''' so if the second fails, the first stays in dt and the exception goes on to the caller.
        ''' </summary>
        Public Shared Sub CustomTable(ByVal dt As DataTable, ByVal EntityName As String)
            Try
                Dim dr As DataRow

                dr = dt.NewRow
                dr("AllowMerge") = True
                dr("Column2") = EntityName & " Completed"
                dr("ConditionOperator") = 0
                dr("isEnabled") = True
                dr("FormatStyle_Appearance") = "Empty"
                dr("FormatStyle_BackColor") = "-919305"
                dr("FormatStyle_BackColorGradient") = "0"
                dr("FormatStyle_BackgroundGradientMode") = 0
                dr("FormatStyle_Blend") = -1
                dr("FormatStyle_BlendGradient") = -1
                dr("FormatStyle_Font") = "Arial"
                dr("FormatStyle_FontSize") = 8
                dr("FormatStyle_FontBold") = False
                dr("FormatStyle_FontItalic") = False
                dr("FormatStyle_FontStrikeout") = False
                dr("FormatStyle_FontUnderline") = False
                dr("FormatStyle_ForeColor") = "-16777216"
                dr("Key") = "Record is Completed = LightBlue"
                ' This is a BOOLEAN filter with both Value1 and Value2 set to the same "Is TRUE"
                ' text.
                dr("FilterType") = "BOOLEAN"
                dr("Value1") = "Is TRUE"
                dr("Value2") = "Is TRUE"
                dr("FilterDateFrom") = 0
                dr("FilterDateTo") = 0
                dr("FilterNumeric") = 0
                dr("FilterString") = ""
                dt.Rows.Add(dr)


                dr = dt.NewRow
                dr("AllowMerge") = True
                dr("Column2") = EntityName & " Create Date"
                dr("ConditionOperator") = 5
                ' This rule is added switched off through isEnabled = False, unlike every other
                ' seeded rule.
                dr("isEnabled") = False
                dr("FormatStyle_Appearance") = "Empty"
                dr("FormatStyle_BackColor") = "-1966111"
                dr("FormatStyle_BackColorGradient") = "0"
                dr("FormatStyle_BackgroundGradientMode") = 0
                dr("FormatStyle_Blend") = -1
                dr("FormatStyle_BlendGradient") = -1
                dr("FormatStyle_Font") = "Arial"
                dr("FormatStyle_FontSize") = 8
                dr("FormatStyle_FontBold") = False
                dr("FormatStyle_FontItalic") = False
                dr("FormatStyle_FontStrikeout") = False
                dr("FormatStyle_FontUnderline") = False
                dr("FormatStyle_ForeColor") = "-16777216"
                dr("Key") = "Record created +7 days ago"
                dr("FilterType") = "DATE"
                dr("Value1") = "2/10/2009"
                dr("Value2") = "2/17/2009"
                dr("FilterDateFrom") = 0
                ' The date rule stores fixed Value1 and Value2 strings together with the offsets
                ' FilterDateFrom 0 and FilterDateTo -7, matching the seven days named in its Key.
                dr("FilterDateTo") = -7
                dr("FilterNumeric") = 0
                dr("FilterString") = ""
                dt.Rows.Add(dr)

            Catch ex As Exception
                ' Rethrowing hands any failure to the caller, in contrast with ContactTable, which
                ' swallows its errors.
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' Leaves dt unchanged, as do the Group, History and Note methods below.
        ''' </summary>
        Public Shared Sub CompanyTable(ByVal dt As DataTable)

        End Sub

        Public Shared Sub GroupTable(ByVal dt As DataTable)

        End Sub

        Public Shared Sub HistoryTable(ByVal dt As DataTable)

        End Sub

        Public Shared Sub NoteTable(ByVal dt As DataTable)

        End Sub

        ''' <summary>
        ''' Leaves dt unchanged, so no opportunity rules are added.
        ''' </summary>
        Public Shared Sub OpportunityTable(ByVal dt As DataTable)

        End Sub


    End Class


End Class
