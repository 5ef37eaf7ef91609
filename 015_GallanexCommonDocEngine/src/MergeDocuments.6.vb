' Fills document templates in a TX Text Control editor with data from the current ACT opportunity,
' contact and custom entities, as part of the MergeDocuments class. The first method finds the
' line item tokens in the table with ID 101 and maps each token to its column. It then writes one
' row per opportunity product, starting at the token row, and formats numbers with format strings
' kept in a preferences data set. The second method turns one field name into a value for a math
' formula: it branches on prefixes in the upper-cased name and reads custom entity fields through
' their descriptors. Both methods read class state such as CurrentOpportunity, CurrentContact, the
' entity managers and EmptyReturnString, and both write a default format string back into the
' preferences when a setting is empty.
Imports System.Collections.Generic
Imports Gallanex.Common.Classes
Imports Act.Framework.CustomEntities
Imports Gallanex.Common.Utilities
Imports Act.Framework.MutableEntities
Imports Act.Framework
Imports System.Diagnostics
Imports Act.Framework.Database
Imports Act.Shared.Collections
Imports Gallanex.Common.DataDictionary
Imports Act.Framework.Opportunities
Imports DevExpress.XtraReports.UI
Imports Microsoft.Office.Interop
Imports System.Runtime.InteropServices
Imports Gallanex.Common.Classes.Entity
Imports TXTextControl

Imports Gallanex.Common.Classes.TXDocumentHelper
Imports System.Text.RegularExpressions


Partial Public Class MergeDocuments

#Region "Declare Classwide Constants & Variables"

#End Region

#Region "Merge Custom Objects"
    ''' <summary>
    ''' Replaces line item tokens in table 101 with the products of CurrentOpportunity and returns
    ''' True; every failure, including a missing opportunity, is thrown to the caller, so False is
    ''' never returned. Tokens are matched case-insensitively, but they must make up the whole cell
    ''' text, so a token with spaces or other text around it is not recognised and its column stays
    ''' unfilled.
    ''' </summary>
    Private Function MergeACTVariableOpportunityLineItemsObject(ByVal TextControl As TextControl, ByVal Preferences As PreferencesDataSet) As Boolean
        Try

            'First: Check to be sure that we have an Opportunity selected
            If CurrentOpportunity Is Nothing Then Throw New Exception("Could not merge: No opportunity attached.")


            Dim TextControlTable As Table


            TextControlTable = TextControl.Tables.GetItem()
            ' The second call replaces the result of the first, so the template's table must carry
            ' ID 101; the parameterless lookup has no effect on which table is filled.
            TextControlTable = TextControl.Tables.GetItem(101) 'OVERWRITE IT, SO WE ARE SURE WE USE THE TABLE WITH ID 101


            'what is the column number that has our TableTokens?

            Dim col_Cost As Integer = -1
            ' Each col_ variable holds the 1-based index of the column whose token cell matched,
            ' or -1 when no column carries that token; a value of -1 means that product value is
            ' never written.
            Dim col_Discount As Integer = -1
            Dim col_AdjPrice As Integer = -1

            Dim col_ItemNumberSKU As Integer = -1
            Dim col_Name As Integer = -1
            Dim col_Position As Integer = -1
            Dim col_Price As Integer = -1
            Dim col_Quantity As Integer = -1
            Dim col_Total As Integer = -1

            ' p is the row searched for tokens and later the row being written; it starts at 2, so
            ' row 2 is searched before row 1. i is the 1-based column index, advanced once per
            ' column in step with the For Each, which only counts columns and never uses the
            ' column object.
            Dim p As Integer = 2
            Dim i As Integer = 1
            For Each _TableColumn As TableColumn In TextControlTable.Columns
                ' When two columns carry the same token, the later column wins because the
                ' assignment overwrites the earlier index. Example: row 2 holding "<OPP_LI:Name>"
                ' in column 1 and "<OBJ:OPPORTUNITYLINEITEM.OPP_LI:Price>" in column 3 gives
                ' col_Name = 1 and col_Price = 3, and every other column variable stays -1.
                Dim CellTextORToken = TextControlTable.Cells.GetItem(p, i).Text.ToUpper
                If CellTextORToken = "<OBJ:OPPORTUNITYLINEITEM.OPP_LI:Cost>".ToUpper OrElse CellTextORToken = "<OPP_LI:Cost>".ToUpper Then
                    col_Cost = i
                ElseIf CellTextORToken = "<OBJ:OPPORTUNITYLINEITEM.OPP_LI:Discount>".ToUpper OrElse CellTextORToken = "<OPP_LI:Discount>".ToUpper Then
                    col_Discount = i
                ElseIf CellTextORToken = "<OBJ:OPPORTUNITYLINEITEM.OPP_LI:AdjPrice>".ToUpper OrElse CellTextORToken = "<OPP_LI:AdjPrice>".ToUpper Then
                    col_AdjPrice = i
                ElseIf CellTextORToken = "<OBJ:OPPORTUNITYLINEITEM.OPP_LI:ItemNumber(SKU)>".ToUpper OrElse CellTextORToken = "<OPP_LI:ItemNumber(SKU)>".ToUpper Then
                    col_ItemNumberSKU = i
                ElseIf CellTextORToken = "<OBJ:OPPORTUNITYLINEITEM.OPP_LI:Name>".ToUpper OrElse CellTextORToken = "<OPP_LI:Name>".ToUpper Then
                    col_Name = i
                ElseIf CellTextORToken = "<OBJ:OPPORTUNITYLINEITEM.OPP_LI:Position>".ToUpper OrElse CellTextORToken = "<OPP_LI:Position>".ToUpper Then
                    col_Position = i
                ElseIf CellTextORToken = "<OBJ:OPPORTUNITYLINEITEM.OPP_LI:Price>".ToUpper OrElse CellTextORToken = "<OPP_LI:Price>".ToUpper Then
                    col_Price = i
                ElseIf CellTextORToken = "<OBJ:OPPORTUNITYLINEITEM.OPP_LI:Quantity>".ToUpper OrElse CellTextORToken = "<OPP_LI:Quantity>".ToUpper Then
                    col_Quantity = i
                ElseIf CellTextORToken = "<OBJ:OPPORTUNITYLINEITEM.OPP_LI:Total>".ToUpper OrElse CellTextORToken = "<OPP_LI:Total>".ToUpper Then
                    col_Total = i
                Else
                    'do nothing
                End If

                i = i + 1
            Next

            ' The search moves to row 1 only when row 2 held no token at all; one token found in
            ' row 2 keeps p at 2, and tokens in row 1 are then ignored.
            If col_Cost = -1 And col_Discount = -1 And col_AdjPrice = -1 And col_ItemNumberSKU = -1 And col_Name = -1 And col_Position = -1 And col_Price = -1 And col_Quantity = -1 And col_Total = -1 Then


                'assuming the above approach does not work. We can try one other way: read the tokens from the first row
                p = 1
                ' Resetting i is needed because the first pass left it one past the last column.
                i = 1

                For Each _TableColumn As TableColumn In TextControlTable.Columns

                    ' Same matching rules as the row 2 pass; if this pass also finds nothing, p
                    ' stays 1 and the product loop below writes no cells.
                    Dim CellTextORToken = TextControlTable.Cells.GetItem(p, i).Text.ToUpper
                    If CellTextORToken = "<OBJ:OPPORTUNITYLINEITEM.OPP_LI:Cost>".ToUpper OrElse CellTextORToken = "<OPP_LI:Cost>".ToUpper Then
                        col_Cost = i
                    ElseIf CellTextORToken = "<OBJ:OPPORTUNITYLINEITEM.OPP_LI:Discount>".ToUpper OrElse CellTextORToken = "<OPP_LI:Discount>".ToUpper Then
                        col_Discount = i
                    ElseIf CellTextORToken = "<OBJ:OPPORTUNITYLINEITEM.OPP_LI:AdjPrice>".ToUpper OrElse CellTextORToken = "<OPP_LI:AdjPrice>".ToUpper Then
                        col_AdjPrice = i
                    ElseIf CellTextORToken = "<OBJ:OPPORTUNITYLINEITEM.OPP_LI:ItemNumber(SKU)>".ToUpper OrElse CellTextORToken = "<OPP_LI:ItemNumber(SKU)>".ToUpper Then
                        col_ItemNumberSKU = i
                    ElseIf CellTextORToken = "<OBJ:OPPORTUNITYLINEITEM.OPP_LI:Name>".ToUpper OrElse CellTextORToken = "<OPP_LI:Name>".ToUpper Then
                        col_Name = i
                    ElseIf CellTextORToken = "<OBJ:OPPORTUNITYLINEITEM.OPP_LI:Position>".ToUpper OrElse CellTextORToken = "<OPP_LI:Position>".ToUpper Then
                        col_Position = i
                    ElseIf CellTextORToken = "<OBJ:OPPORTUNITYLINEITEM.OPP_LI:Price>".ToUpper OrElse CellTextORToken = "<OPP_LI:Price>".ToUpper Then
                        col_Price = i
                    ElseIf CellTextORToken = "<OBJ:OPPORTUNITYLINEITEM.OPP_LI:Quantity>".ToUpper OrElse CellTextORToken = "<OPP_LI:Quantity>".ToUpper Then
                        col_Quantity = i
                    ElseIf CellTextORToken = "<OBJ:OPPORTUNITYLINEITEM.OPP_LI:Total>".ToUpper OrElse CellTextORToken = "<OPP_LI:Total>".ToUpper Then
                        col_Total = i
                    Else
                        'do nothing
                    End If
                    i = i + 1
                Next
            End If


            ' row_Message is the 1-based running count written to the Position column, separate
            ' from p, so the first product gets 1 even when writing starts at row 2.
            Dim row_Message As Integer = 1

            ' Products are written from the token row downward: the first product overwrites the
            ' token cells themselves, and each later product goes to the next row. With tokens in
            ' row 2 and three products, rows 2, 3 and 4 receive data. Columns without a recognised
            ' token are left untouched in every row.
            For Each _OpportunityProduct As OpportunityProduct In CurrentOpportunity.GetProducts(Nothing)
                'write the product detail to the document
                If col_ItemNumberSKU <> -1 Then TextControlTable.Cells.GetItem(p, col_ItemNumberSKU).Text = _OpportunityProduct.ItemNumber.ToString()
                If col_Name <> -1 Then TextControlTable.Cells.GetItem(p, col_Name).Text = _OpportunityProduct.Name.ToString()
                If col_Position <> -1 Then TextControlTable.Cells.GetItem(p, col_Position).Text = row_Message.ToString()
                ' Each numeric column reads its format from its own preference key. An empty
                ' setting is replaced by the default and saved back, so later merges find the
                ' default stored. If reading the setting or formatting with it throws, the catch
                ' writes the value with the default format instead.
                If col_Cost <> -1 Then

                    Dim TemplateFormat As String
                    Try
                        TemplateFormat = Preferences.GetValue("Cost.FormatString")
                        If TemplateFormat = String.Empty Then
                            Preferences.SetValue("Cost.FormatString", "c")
                            TemplateFormat = "c"
                        End If
                        ' Example: a stored Cost.FormatString of "0.00" with a cost of 12.5 writes
                        ' "12.50" into the cell.
                        TextControlTable.Cells.GetItem(p, col_Cost).Text = _OpportunityProduct.Cost.ToString(TemplateFormat)
                    Catch ex As Exception
                        TextControlTable.Cells.GetItem(p, col_Cost).Text = _OpportunityProduct.Cost.ToString("c")
                    End Try

                End If
                If col_Discount <> -1 Then

                    Dim TemplateFormat As String
                    Try
                        TemplateFormat = Preferences.GetValue("Discount.FormatString")
                        If TemplateFormat = String.Empty Then
                            Preferences.SetValue("Discount.FormatString", "p")
                            TemplateFormat = "p"
                        End If
                        ' The default "p" multiplies by 100 and adds a percent sign, so a value of
                        ' 0.1 prints as 10 percent with two decimals.
                        TextControlTable.Cells.GetItem(p, col_Discount).Text = _OpportunityProduct.Discount.ToString(TemplateFormat)
                    Catch ex As Exception
                        TextControlTable.Cells.GetItem(p, col_Discount).Text = _OpportunityProduct.Discount.ToString("p")
                    End Try

                End If
                If col_AdjPrice <> -1 Then

                    Dim TemplateFormat As String

                    Try
                        TemplateFormat = Preferences.GetValue("AdjPrice.FormatString")
                        If TemplateFormat = String.Empty Then
                            Preferences.SetValue("AdjPrice.FormatString", "c")
                            TemplateFormat = "c"
                        End If
                        ' The AdjPrice column is filled from DiscountPrice; no property of that
                        ' name is read.
                        TextControlTable.Cells.GetItem(p, col_AdjPrice).Text = _OpportunityProduct.DiscountPrice.ToString(TemplateFormat)
                    Catch ex As Exception
                        TextControlTable.Cells.GetItem(p, col_AdjPrice).Text = _OpportunityProduct.DiscountPrice.ToString("c")
                    End Try

                End If

                If col_Price <> -1 Then

                    Dim TemplateFormat As String

                    Try
                        TemplateFormat = Preferences.GetValue("Price.FormatString")

                        If TemplateFormat = String.Empty Then
                            Preferences.SetValue("Price.FormatString", "c")
                            TemplateFormat = "c"
                        End If
                        TextControlTable.Cells.GetItem(p, col_Price).Text = _OpportunityProduct.Price.ToString(TemplateFormat)
                    Catch ex As Exception
                        TextControlTable.Cells.GetItem(p, col_Price).Text = _OpportunityProduct.Price.ToString("c")
                    End Try
                End If
                If col_Quantity <> -1 Then

                    Dim TemplateFormat As String
                    Try

                        TemplateFormat = Preferences.GetValue("Quantity.FormatString")
                        If TemplateFormat = String.Empty Then
                            Preferences.SetValue("Quantity.FormatString", "N2")
                            TemplateFormat = "N2"
                        End If
                        ' Quantity defaults to "N2", two decimals with group separators, so a
                        ' quantity of 3 prints as 3.00. On a formatting failure the fallback is
                        ' the plain ToString() rather than N2.
                        TextControlTable.Cells.GetItem(p, col_Quantity).Text = _OpportunityProduct.Quantity.ToString(TemplateFormat)
                    Catch ex As Exception
                        TextControlTable.Cells.GetItem(p, col_Quantity).Text = _OpportunityProduct.Quantity.ToString()
                    End Try

                End If
                If col_Total <> -1 Then

                    Dim TemplateFormat As String
                    Try
                        TemplateFormat = Preferences.GetValue("Total.FormatString")
                        If TemplateFormat = String.Empty Then
                            Preferences.SetValue("Total.FormatString", "c")
                            TemplateFormat = "c"
                        End If
                        TextControlTable.Cells.GetItem(p, col_Total).Text = _OpportunityProduct.Total.ToString(TemplateFormat)
                    Catch ex As Exception
                        TextControlTable.Cells.GetItem(p, col_Total).Text = _OpportunityProduct.Total.ToString("c")
                    End Try
                End If
                ' p and row_Message advance together, one step per product.
                p = p + 1
                row_Message = row_Message + 1
            Next


        Catch ex As Exception
            Throw ex
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Turns one field name used in a math formula into the value to substitute, or
    ''' EmptyReturnString when nothing is found. The name is trimmed and upper-cased first, then
    ''' tested against prefixes in a fixed order, and the first match decides the branch. Several
    ''' branches assign nothing, so those names come back as EmptyReturnString. The EntityToMerge
    ''' argument is replaced inside the custom entity branch by Entity or EntityParent.
    ''' </summary>
    Private Function MergeACTFieldforMathFormula(ByVal FieldName As String, ByVal EntityToMerge As CustomSubEntityGallanex, ByVal PreferencesPrint As PreferencesDataSet) As Object
        'So we can use ACT fields, Object.ACTFields, baseline definition, & MY:ACTFIELD, this is how we are to handle those fields
        Dim retValueObject As Object = Nothing

        'MY:Discipline_VALUE(Definition) -or- MY:Discipline_VALUE
        'This is automatically converted to ACTFIELD.OPPORTUNITY.CUST_TEXT(propercase) - Must be run through the built in ACT fields loop.
        'this code/method checks if we're dealing with a 'Baseline Definition ACT Field'
        'This is indicated with the beginning substring "ACTFIELD." or "MY:".  These fields must be run
        'through the built in ACT Fields loop as background process
        FieldName = FieldName.ToString.Trim.ToUpper
        ' IndexOf searches the whole name, so any name containing "MY:" ends here; a name
        ' containing "[ACTFIELD]MY:" always contains "MY:" too. Likewise, the next test catches
        ' any name containing "L:" before any later prefix is checked.
        If FieldName.IndexOf("MY:") <> -1 Or FieldName.IndexOf("[ACTFIELD]MY:") <> -1 Then 'this is a baseline definition
        ElseIf FieldName.IndexOf("L:") <> -1 Or FieldName.IndexOf("[ACTFIELD]L:") <> -1 Then
            'this piece of code is baseline definition ACT field, do nothing here
        ElseIf FieldName.IndexOf("[ACTFIELD]OBJ:OPPORTUNITY.") <> -1 Then
            'The code as it is does not detect an Opportunity Child List ACT Field:
            '[X:OPPORTUNITY.COM2(TITLE)] - SO, we use this WORKAROUND, don't run it through the shared loop.
            If System.Reflection.Assembly.GetEntryAssembly.GetName().Version > New Version(12, 0, 0, 0) Then
            Else
            End If
        ElseIf FieldName.IndexOf("[ACTFIELD]OBJ:ACTIVITY.") <> -1 Then
            'this piece of code is baseline definition ACT field, do nothing here
        ElseIf FieldName.IndexOf("[ACTFIELD]TBL_ACTIVITY.") <> -1 Or FieldName.IndexOf("[ACTFIELD]ACTIVITY.") <> -1 Then
            'this piece of code is baseline definition ACT field, do nothing here
        ElseIf FieldName.IndexOf("[ACTFIELD]TBL_GROUP.") <> -1 Or FieldName.IndexOf("[ACTFIELD]GROUP.") <> -1 Or FieldName.IndexOf("[ACTFIELD]CUST_GROUPSTABLE") <> -1 Then
            'this piece of code is baseline definition ACT field, do nothing here
        ElseIf FieldName.IndexOf("[ACTFIELD]TBL_COMPANY.") <> -1 Or FieldName.IndexOf("[ACTFIELD]COMPANY.") <> -1 Or FieldName.IndexOf("[ACTFIELD]CUST_COMPANYTABLE") <> -1 Then
            'this piece of code is baseline definition ACT field, do nothing here
        ElseIf FieldName.StartsWith("CONTACT.") Then
            ' The text after the first "]" is passed on. With no "]", IndexOf gives -1 and
            ' Substring(0) passes the whole name, so "CONTACT.CITY" goes through unchanged.
            ' Because the name was upper-cased, a lower-case "contact." prefix also reaches this
            ' branch.
            retValueObject = Gallanex.Common.Classes.Contacts.GetTableValueforMathFormula(HostFramework, FieldName.Substring(FieldName.IndexOf("]") + 1), CurrentContact, EmptyReturnString)
        Else
            Try

                ' These placeholders keep the Contains tests below from matching when a manager is
                ' absent: they hold lower-case letters while FieldName is upper-case, so the
                ' case-sensitive comparison can never succeed.
                Dim EntityName As String = "Unused_Entity_Name"
                Dim EntityNameParent As String = "Unused_EntityParent_Name"
                Dim EntityNameListChild As String = "Unused_EntityListChild_Name"

                'test for middle fieldname
                If Entity IsNot Nothing Then EntityName = "CUST_" & EntityManager.ManagedEntity.Name & "."
                ' Prefixes take the form CUST_ plus the entity name plus a dot, e.g.
                ' "CUST_PROJECT." for an entity named PROJECT. They are compared case-sensitively
                ' with the upper-cased field name, so they match only when the entity name is
                ' itself upper-case.
                If EntityParentManager IsNot Nothing Then EntityNameParent = "CUST_" & EntityParentManager.ManagedEntity.Name & "."
                If EntityListChildManager IsNot Nothing Then EntityNameListChild = "CUST_" & EntityListChildManager.ManagedEntity.Name & "."

                ' When both prefixes appear in the name, the main entity's prefix wins in the test
                ' below.
                If FieldName.Contains(EntityName) Or FieldName.Contains(EntityNameParent) Then

                    Dim _FieldDescriptor As CustomEntityFieldDescriptor = Nothing
                    ' Removes every "[ACTFIELD]" marker and keeps the text after the first dot, so
                    ' "[ACTFIELD]CUST_PROJECT.BUDGET" becomes "BUDGET". This short name is both
                    ' the descriptor lookup key and the fallback result.
                    Dim _TempFieldName As String = FieldName.Replace("[ACTFIELD]", "").Substring(FieldName.Replace("[ACTFIELD]", "").IndexOf(".") + 1)

                    If FieldName.Contains(EntityName) Then
                        ' The matching record becomes EntityToMerge, so the descriptor reads its
                        ' value from Entity or EntityParent respectively.
                        _FieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(_TempFieldName, EntityManager)
                        EntityToMerge = Entity
                    Else
                        _FieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(_TempFieldName, EntityParentManager)
                        EntityToMerge = EntityParent
                    End If


                    ' Without a descriptor, the short field name itself is returned.
                    If _FieldDescriptor IsNot Nothing Then
                        'Since this is either a direct table field (editable) or a lookuped field (many to 1 table relationship) we
                        'will need to grab the values from the Entity


                        Select Case _FieldDescriptor.ACTFieldType

                            'RTF = 5
                            Case ActDataType.Formatted_Text
                                Try
                                    retValueObject = RTF.ConvertRTFtoTXT(_FieldDescriptor.GetValue(EntityToMerge), New RichTextBox)
                                    ' The converted plain text is wrapped in double quotes so the
                                    ' formula reads it as one string literal. If reading or
                                    ' converting the field throws, the field name is returned
                                    ' instead.
                                    retValueObject = """" & CStr(retValueObject) & """"
                                Catch ex As Exception
                                    retValueObject = _TempFieldName
                                End Try

                                'returned as is
                            Case ActDataType.Boolean_Field
                                ' Boolean fields return the raw value, so the formula receives a
                                ' Boolean rather than text.
                                Try
                                    retValueObject = _FieldDescriptor.GetValue(EntityToMerge)
                                Catch ex As Exception
                                    ' A read failure in the RTF and Boolean cases returns the
                                    ' short field name instead of throwing.
                                    retValueObject = _TempFieldName
                                End Try

                                'AnnualEvent = 13
                            Case ActDataType.Annual_Event
                                ' The date and number types each use a composite format string
                                ' from the print preferences, with a {0:...} placeholder rather
                                ' than a bare format code. An empty setting is filled with the
                                ' default and saved. Failures here are not caught locally; they
                                ' reach the outer catch, which returns the full field name.
                                Dim TemplateFormat As String = PreferencesPrint.GetValue("FieldDataType.AnnualEvent")
                                If TemplateFormat = String.Empty Then
                                    PreferencesPrint.SetValue("FieldDataType.AnnualEvent", "{0:d}")
                                    TemplateFormat = "{0:d}"
                                End If
                                retValueObject = String.Format(TemplateFormat, _FieldDescriptor.GetValue(EntityToMerge))

                                'Currency = 8
                            Case ActDataType.Currency
                                Dim TemplateFormat As String = PreferencesPrint.GetValue("FieldDataType.Currency")
                                If TemplateFormat = String.Empty Then
                                    PreferencesPrint.SetValue("FieldDataType.Currency", "{0:c}")
                                    TemplateFormat = "{0:c}"
                                End If
                                ' With the default "{0:c}", a value of 1234.5 becomes currency
                                ' text with a group separator and two decimals under the current
                                ' culture.
                                retValueObject = String.Format(TemplateFormat, _FieldDescriptor.GetValue(EntityToMerge))

                                'Date = 10
                            Case ActDataType.Date_Field
                                Dim TemplateFormat As String = PreferencesPrint.GetValue("FieldDataType.Date")
                                If TemplateFormat = String.Empty Then
                                    PreferencesPrint.SetValue("FieldDataType.Date", "{0:d}")
                                    TemplateFormat = "{0:d}"
                                End If
                                retValueObject = String.Format(TemplateFormat, _FieldDescriptor.GetValue(EntityToMerge))

                                'DateTime = 12
                            Case ActDataType.Date_Time
                                Dim TemplateFormat As String = PreferencesPrint.GetValue("FieldDataType.DateTime")
                                If TemplateFormat = String.Empty Then
                                    PreferencesPrint.SetValue("FieldDataType.DateTime", "{0:G}")
                                    TemplateFormat = "{0:G}"
                                End If
                                ' The default "{0:G}" gives the short date followed by the long
                                ' time.
                                retValueObject = String.Format(TemplateFormat, _FieldDescriptor.GetValue(EntityToMerge))

                                'Time = 11
                            Case ActDataType.Time_Span
                                Dim TemplateFormat As String = PreferencesPrint.GetValue("FieldDataType.Time")
                                If TemplateFormat = String.Empty Then
                                    PreferencesPrint.SetValue("FieldDataType.Time", "{0:t}")
                                    TemplateFormat = "{0:t}"
                                End If
                                retValueObject = String.Format(TemplateFormat, _FieldDescriptor.GetValue(EntityToMerge))

                                'Decimal = 9
                            Case ActDataType.Decimal_Field
                                Dim TemplateFormat As String = PreferencesPrint.GetValue("FieldDataType.Decimal")
                                If TemplateFormat = String.Empty Then
                                    PreferencesPrint.SetValue("FieldDataType.Decimal", "{0:n}")
                                    TemplateFormat = "{0:n}"
                                End If
                                ' The default "{0:n}" gives two decimals with group separators,
                                ' e.g. 1234.5 becomes 1,234.50 under an English culture.
                                retValueObject = String.Format(TemplateFormat, _FieldDescriptor.GetValue(EntityToMerge))

                                'Number = 7
                            Case ActDataType.Integer_Field
                                Dim TemplateFormat As String = PreferencesPrint.GetValue("FieldDataType.Number")
                                If TemplateFormat = String.Empty Then
                                    PreferencesPrint.SetValue("FieldDataType.Number", "{0:n0}")
                                    TemplateFormat = "{0:n0}"
                                End If
                                ' The default "{0:n0}" prints no decimals, e.g. 1234 becomes 1,234
                                ' under an English culture.
                                retValueObject = String.Format(TemplateFormat, _FieldDescriptor.GetValue(EntityToMerge))

                                'YesNo = 0
                            Case ActDataType.YesNo_Field
                                Try
                                    Dim TemplateFormat As String = PreferencesPrint.GetValue("FieldDataType.YesNo")
                                    If TemplateFormat = String.Empty Then
                                        PreferencesPrint.SetValue("FieldDataType.YesNo", "TRUE:FALSE")
                                        TemplateFormat = "TRUE:FALSE"
                                    End If

                                    ' The YesNo setting holds the text for true before the colon
                                    ' and the text for false after it: with "Yes:No", true returns
                                    ' "Yes" and false returns "No". These Return statements leave
                                    ' the method directly and skip the empty-value handling at its
                                    ' end.
                                    If _FieldDescriptor.GetValue(EntityToMerge) = True Then
                                        Return TemplateFormat.Substring(0, TemplateFormat.IndexOf(":"))
                                    Else
                                        ' With no colon in the setting, a false value returns the
                                        ' whole setting (IndexOf gives -1, plus 1 is 0), while a
                                        ' true value makes Substring(0, -1) throw and lands in the
                                        ' catch below.
                                        Return TemplateFormat.Substring(TemplateFormat.IndexOf(":") + 1)
                                    End If
                                Catch ex As Exception
                                    ' Here the raw value's text is returned, e.g. "True".
                                    retValueObject = _FieldDescriptor.GetValue(EntityToMerge).ToString()
                                End Try

                            Case Else
                                Try
                                    ' When ToString throws, for example on a Nothing value, the
                                    ' catch keeps the unconverted value, and the Nothing check
                                    ' below then turns it into the short field name.
                                    retValueObject = _FieldDescriptor.GetValue(EntityToMerge).ToString()
                                Catch ex As Exception
                                    retValueObject = _FieldDescriptor.GetValue(EntityToMerge)
                                End Try
                        End Select

                        ' Order matters: a Nothing result becomes the short field name before the
                        ' empty check, so only a value that is truly empty turns into
                        ' EmptyReturnString.
                        If retValueObject Is Nothing Then retValueObject = _TempFieldName
                        ' For the field type with code 14, an empty result is kept here, but the
                        ' string check at the end of the method applies to it as well.
                        If _FieldDescriptor.ACTFieldType <> CType(14, Database.FieldDataType) Then
                            ' An RTF field with no text has already become a pair of quotes, so it
                            ' is not empty and passes through unchanged.
                            If retValueObject = String.Empty Then retValueObject = EmptyReturnString
                        End If
                    Else
                        retValueObject = _TempFieldName
                    End If

                ElseIf FieldName.Contains(EntityNameListChild) Then
                    'do nothing, grabbed in a higher function
                Else
                    'This ACT Field could be a DataTable thru ODBC
                    'We could check if the field contains a datarow, then check if the requested column exists

                    If EntityDataRow IsNot Nothing Then

                        ' Whether or not the row's table has a column of that name, nothing is
                        ' assigned here; the result stays Nothing and becomes EmptyReturnString at
                        ' the end.
                        If EntityDataRow.Table.Columns(FieldName.Replace("[ACTFIELD]", "")) IsNot Nothing Then
                            'BINGO!

                        End If
                    Else

                        ' Names that match no entity prefix fall back to the contact lookup when
                        ' no data row is held, passing the text after the first "]" as in the
                        ' CONTACT. branch.
                        retValueObject = Gallanex.Common.Classes.Contacts.GetTableValueforMathFormula(HostFramework, FieldName.Substring(FieldName.IndexOf("]") + 1), CurrentContact, EmptyReturnString)

                    End If

                End If

            Catch ex As ExceptionCustom.ACTFieldNotFound
                ' A missing-field error is passed to the caller, while any other exception makes
                ' the trimmed, upper-cased field name the result.
                Throw ex
            Catch ex As Exception
                retValueObject = FieldName
            End Try
        End If


        'PROCESS CUSTOM FIELDS ONLY AFTER LOOPING THROUGH ACTFIELDS
        If TypeOf retValueObject Is String Then
            ' An empty string or Nothing from any branch, including the branches that assign
            ' nothing, is returned as EmptyReturnString; only the YesNo case returns earlier and
            ' skips this step.
            If retValueObject.ToString() = String.Empty Then retValueObject = EmptyReturnString
        End If
        If retValueObject Is Nothing Then retValueObject = EmptyReturnString

        Return retValueObject

    End Function


#End Region

End Class
