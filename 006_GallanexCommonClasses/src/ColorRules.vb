' Seeds tables of default grid color rules, one method per kind of record. Each public shared
' method takes a DataTable whose columns the caller has already created, and appends fixed rows.
' Each row holds a match condition: a column name in Column2, a ConditionOperator code and
' comparison text in Value1 or Value2. Each row also holds a format style: font, colors and style
' flags. Nothing is returned; the caller's table is changed in place, and rows land in the order
' the blocks appear in each method. Most methods wrap every rule in its own Try with an empty
' Catch, so one failing rule is silently dropped while the rest are still appended; CustomTable
' instead rethrows. The contact method asks the Act framework for a field descriptor before each
' rule, and four methods add nothing.
Imports Act.Framework
Imports Gallanex.Common.Components
Imports Gallanex.Common.Data
Imports Gallanex.Common.Tasks
Imports Gallanex.Common.UI
Imports Janus.Windows.GridEX
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Toolkit

''' <summary>
''' Has no members of its own; callers reach the default rule builders through the nested
''' AddDefaultRules class.
''' </summary>
Public Class ColorRules

    ''' <summary>
    ''' Every method is Shared and keeps no state, so callers invoke it directly with the table to
    ''' fill. Calling one twice appends a second copy of its rules, because nothing checks dt for
    ''' existing Key values. If dt itself has a unique constraint, Rows.Add throws; the empty Catch
    ''' blocks swallow that, and only CustomTable surfaces it.
    ''' </summary>
    Public Class AddDefaultRules

        ''' <summary>
        ''' Appends four activity rules. The first and last both match Column2 "ACTIVITY TypeName"
        ''' with different Value1 text ("Type" and "Meeting"). Only the last also fills
        ''' TargetColumn, so the others leave that column at its DataColumn default.
        ''' </summary>
        Public Shared Sub ActivityTable(ByVal dt As DataTable)

            ' NewRow gives a detached row that only joins dt at Rows.Add, so a row abandoned
            ' halfway by an exception never appears in the table. Each block assigns a fresh row
            ' before use.
            Dim dr As DataRow

            ' Each rule has its own Try. An exception, such as the ArgumentException the DataRow
            ' indexer raises when dt has no column of a given name, or a failed conversion when a
            ' value is assigned, drops just this rule. Execution then carries on with the next
            ' block.
            Try

                dr = dt.NewRow

                dr("AllowMerge") = True
                dr("Column2") = "ACTIVITY TypeName"
                dr("ConditionOperator") = 8
                dr("isEnabled") = True
                dr("FormatStyle_Appearance") = "Empty"
                ' Colors are written as text holding signed integers, not as Color values, so
                ' these columns must accept strings. The ForeColor text is identical in every rule
                ' in this class.
                dr("FormatStyle_BackColor") = "-3874305"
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
                ' Key is the readable rule name shown for the rule; each rule in a table gets a
                ' different one, but no code here enforces that.
                dr("Key") = "Calls"
                dr("Value1") = "Type"
                dr("FilterType") = "VALUE"
                ' VALUE rules set the date and numeric filter fields to zero and FilterString to
                ' empty, so these columns hold explicit values rather than whatever default dt
                ' supplies.
                dr("FilterDateFrom") = 0
                dr("FilterDateTo") = 0
                dr("FilterNumeric") = 0
                dr("FilterString") = ""

                ' Adding last means the row joins dt only after every field assignment above has
                ' succeeded.
                dt.Rows.Add(dr)

            Catch ex As Exception

            End Try

            Try

                dr = dt.NewRow

                dr("AllowMerge") = True
                dr("Column2") = "ACTIVITY Regarding"
                dr("ConditionOperator") = 8
                dr("isEnabled") = True
                dr("FormatStyle_Appearance") = "Empty"
                dr("FormatStyle_BackColor") = "-3735610"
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
                dr("Key") = "Regarding"
                dr("Value1") = "Follow-up"
                dr("FilterType") = "VALUE"
                dr("FilterDateFrom") = 0
                dr("FilterDateTo") = 0
                dr("FilterNumeric") = 0
                dr("FilterString") = ""

                dt.Rows.Add(dr)

            Catch ex As Exception

            End Try

            Try

                dr = dt.NewRow

                dr("AllowMerge") = True
                dr("Column2") = "ACTIVITY PriorityName"
                dr("ConditionOperator") = 8
                dr("isEnabled") = True
                dr("FormatStyle_Appearance") = "Empty"
                dr("FormatStyle_BackColor") = "-15935"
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
                dr("Key") = "High Priority"
                dr("Value1") = "High"
                dr("FilterType") = "VALUE"
                dr("FilterDateFrom") = 0
                dr("FilterDateTo") = 0
                dr("FilterNumeric") = 0
                dr("FilterString") = ""

                dt.Rows.Add(dr)

            Catch ex As Exception

            End Try


            Try

                dr = dt.NewRow

                dr("AllowMerge") = True
                ' Same Column2 as the first rule; the two rows differ in Value1, Key, BackColor
                ' and the TargetColumn this one sets.
                dr("Column2") = "ACTIVITY TypeName"
                dr("ConditionOperator") = 8
                dr("isEnabled") = True
                dr("FormatStyle_Appearance") = "Empty"
                dr("FormatStyle_BackColor") = "-18836"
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
                dr("Key") = "Meeting"
                dr("TargetColumn") = "ACTIVITY TypeName"
                dr("Value1") = "Meeting"
                dr("FilterType") = "VALUE"
                dr("FilterDateFrom") = 0
                dr("FilterDateTo") = 0
                dr("FilterNumeric") = 0
                dr("FilterString") = ""

                dt.Rows.Add(dr)

            Catch ex As Exception

            End Try

        End Sub

        ''' <summary>
        ''' Appends four contact rules. Before each row, HostFramework.Contacts is asked for the
        ''' descriptor of the matching TBL_CONTACT field. The call sits inside the same Try, so if
        ''' it throws, or HostFramework is Nothing, that rule is skipped before its row is even
        ''' created.
        ''' </summary>
        Public Shared Sub ContactTable(ByVal dt As DataTable, ByVal HostFramework As ActFramework)

            Dim dr As DataRow

            Try

                ' The lookup uses the descriptor-by-name overload with True as its second
                ' argument; any exception it raises goes to the empty Catch below.
                Dim d As Act.Framework.Contacts.ContactFieldDescriptor = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_CITY", True)

                dr = dt.NewRow

                dr("AllowMerge") = True
                dr("Column2") = "CONTACT CITY"
                dr("ConditionOperator") = 8
                dr("isEnabled") = True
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

                Dim d As Act.Framework.Contacts.ContactFieldDescriptor = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_POSTALCODE", True)

                dr = dt.NewRow

                dr("AllowMerge") = True
                dr("Column2") = "CONTACT ZIP_CODE"
                ' This rule compares against empty text: Value1 and TargetColumn are both set to
                ' "" here. Rules that omit TargetColumn leave it at the column default instead.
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

                ' The state rule follows the same pattern: descriptor lookup first, then a VALUE
                ' row whose Value1 is the two-letter text "CA".
                Dim d As Act.Framework.Contacts.ContactFieldDescriptor = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_STATE", True)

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

                Dim d As Act.Framework.Contacts.ContactFieldDescriptor = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.DEPARTMENT", True)

                ' The department rule fills a different set of columns from its siblings. It
                ' writes FormatStyle_Key and Value2, which no other contact rule touches. It skips
                ' FilterDateFrom, FilterDateTo, FilterNumeric and FilterString, leaving them at
                ' their defaults. If dt lacks FormatStyle_Key or Value2, only this rule is lost.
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
        ''' Adds no rules; dt is left exactly as passed.
        ''' </summary>
        Public Shared Sub ContactContactTable(ByVal dt As DataTable)

        End Sub

        ''' <summary>
        ''' Builds two rules whose Column2 values come from appending a suffix to EntityName. For
        ''' example, EntityName "Project" gives "Project Completed" and "Project Create Date". A
        ''' Nothing EntityName concatenates as empty text, giving " Completed". Both rows share one
        ''' Try, so a failure on the first row stops the second from being built.
        ''' </summary>
        Public Shared Sub CustomTable(ByVal dt As DataTable, ByVal EntityName As String)

            Try

                Dim dr As DataRow = dt.NewRow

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
                ' The BOOLEAN rule puts the same text in Value1 and Value2, while the numeric and
                ' date filter fields still get explicit zeros.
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
                ' This rule is added to dt with isEnabled False, so it exists in the table but is
                ' marked off; the first rule is enabled.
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
                ' The DATE rule carries FilterDateFrom 0 and FilterDateTo -7. These are the only
                ' non-zero filter offsets anywhere in this class. Value1 and Value2 hold fixed
                ' text alongside them.
                dr("FilterType") = "DATE"
                dr("Value1") = "2/10/2009"
                dr("Value2") = "2/17/2009"
                dr("FilterDateFrom") = 0
                dr("FilterDateTo") = -7
                dr("FilterNumeric") = 0
                dr("FilterString") = ""

                dt.Rows.Add(dr)

            Catch ex As Exception

                ' Unlike every other method here, a failure reaches the caller. If it happens on
                ' the second row, the first row has already been added to dt and stays there.
                Throw ex

            End Try

        End Sub

        ''' <summary>
        ''' Appends three company rules, all sharing one BackColor text. Two match COMPANY ID/STATUS
        ''' with different ConditionOperator codes and Value1 text ("Customer" and "Prospect"). The
        ''' third matches COMPANY WEB_SITE with an empty Value1. Only the first and third set
        ''' TargetColumn.
        ''' </summary>
        Public Shared Sub CompanyTable(ByVal dt As DataTable)

            Dim dr As DataRow

            Try

                dr = dt.NewRow

                dr("AllowMerge") = True
                dr("Column2") = "COMPANY ID/STATUS"
                dr("ConditionOperator") = 9
                dr("isEnabled") = True
                dr("FormatStyle_Appearance") = "Empty"
                dr("FormatStyle_BackColor") = "-1966099"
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
                dr("Key") = "ID Status = Customer"
                ' On this rule TargetColumn names a different column from Column2, whereas on the
                ' web-site rule below the two are the same text.
                dr("TargetColumn") = "COMPANY COMPANY"
                dr("Value1") = "Customer"
                dr("FilterType") = "VALUE"
                dr("FilterDateFrom") = 0
                dr("FilterDateTo") = 0
                dr("FilterNumeric") = 0
                dr("FilterString") = ""

                dt.Rows.Add(dr)


            Catch ex As Exception

            End Try

            ' The second ID/STATUS rule omits TargetColumn, so that column keeps its default for
            ' this row.
            Try

                dr = dt.NewRow

                dr("AllowMerge") = True
                dr("Column2") = "COMPANY ID/STATUS"
                dr("ConditionOperator") = 8
                dr("isEnabled") = True
                dr("FormatStyle_Appearance") = "Empty"
                dr("FormatStyle_BackColor") = "-1966099"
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
                dr("Key") = "ID Status = Prospect"
                dr("Value1") = "Prospect"
                dr("FilterType") = "VALUE"
                dr("FilterDateFrom") = 0
                dr("FilterDateTo") = 0
                dr("FilterNumeric") = 0
                dr("FilterString") = ""

                dt.Rows.Add(dr)

            Catch ex As Exception

            End Try

            Try

                dr = dt.NewRow

                dr("AllowMerge") = True
                dr("Column2") = "COMPANY WEB_SITE"
                ' Empty Value1 with the same ConditionOperator code as the contact zip-code rule;
                ' TargetColumn repeats Column2 exactly.
                dr("ConditionOperator") = 14
                dr("isEnabled") = True
                dr("FormatStyle_Appearance") = "Empty"
                dr("FormatStyle_BackColor") = "-1966099"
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
                dr("Key") = "Missing Web Site"
                dr("TargetColumn") = "COMPANY WEB_SITE"
                dr("Value1") = ""
                dr("FilterType") = "VALUE"
                dr("FilterDateFrom") = 0
                dr("FilterDateTo") = 0
                dr("FilterNumeric") = 0
                dr("FilterString") = ""

                dt.Rows.Add(dr)

            Catch ex As Exception

            End Try

        End Sub

        ''' <summary>
        ''' Adds no rules; dt is left exactly as passed.
        ''' </summary>
        Public Shared Sub GroupTable(ByVal dt As DataTable)

        End Sub

        ''' <summary>
        ''' Adds no rules; dt is left exactly as passed.
        ''' </summary>
        Public Shared Sub HistoryTable(ByVal dt As DataTable)

        End Sub

        ''' <summary>
        ''' Adds no rules; dt is left exactly as passed.
        ''' </summary>
        Public Shared Sub NoteTable(ByVal dt As DataTable)

        End Sub

        ''' <summary>
        ''' Appends two rules on OPPORTUNITY Total whose thresholds are written as strings, "0" and
        ''' "1000". Value1 must therefore accept text even though Total holds amounts. The two rules
        ''' use different ConditionOperator codes and BackColor text.
        ''' </summary>
        Public Shared Sub OpportunityTable(ByVal dt As DataTable)

            Dim dr As DataRow

            Try

                dr = dt.NewRow

                dr("AllowMerge") = True
                dr("Column2") = "OPPORTUNITY Total"
                dr("ConditionOperator") = 0
                dr("isEnabled") = True
                dr("FormatStyle_Appearance") = "Empty"
                dr("FormatStyle_BackColor") = "-1052689"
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
                dr("Key") = "Total = Zero"
                dr("Value1") = "0"
                dr("FilterType") = "VALUE"
                dr("FilterDateFrom") = 0
                dr("FilterDateTo") = 0
                dr("FilterNumeric") = 0
                dr("FilterString") = ""

                dt.Rows.Add(dr)

            Catch ex As Exception

            End Try

            Try

                dr = dt.NewRow

                dr("AllowMerge") = True
                dr("Column2") = "OPPORTUNITY Total"
                dr("ConditionOperator") = 2
                dr("isEnabled") = True
                dr("FormatStyle_Appearance") = "Empty"
                dr("FormatStyle_BackColor") = "-2228259"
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
                dr("Key") = "Total &gt; 1,000"
                ' Only the second Total rule sets TargetColumn; the first leaves it at the column
                ' default.
                dr("TargetColumn") = "OPPORTUNITY Total"
                dr("Value1") = "1000"
                dr("FilterType") = "VALUE"
                dr("FilterDateFrom") = 0
                dr("FilterDateTo") = 0
                dr("FilterNumeric") = 0
                dr("FilterString") = ""

                dt.Rows.Add(dr)

            Catch ex As Exception

            End Try

        End Sub

    End Class

End Class
