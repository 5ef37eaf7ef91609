' Fills a line-item table in a TX Text Control document from the products of the current Act
' opportunity, and resolves one field token to a value for a math formula. The table code finds
' the column of each line-item placeholder by reading the header text in row 2. If row 2 holds
' none, it reads row 1 instead, then writes one row per product starting at that header row. Both
' functions read number and date formats from the DocEngine preferences store, and when a key is
' empty they save a default there so later calls find it. The formula code sends a token, by its
' text, either to the contact table or to the field descriptor of the current entity or its
' parent, and turns an empty or missing result into EmptyReturnString.
#Region " Imports  "

Imports Gallanex.Common
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.ExceptionCustom
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Utilities

Imports Microsoft.Office.Interop
Imports TXTextControl

Imports System.Text.RegularExpressions
Imports System.Reflection

#End Region

Partial Public Class MergeDocuments

#Region " Variables  "

#End Region

#Region " Public Functions  "

#Region " Opportunity LineItems  "

    ''' <summary>
    ''' Returns True once every product has been written, and otherwise raises the error, so a
    ''' caller never sees False. CurrentOpportunity and a table with id 101 in TextControl must
    ''' exist before the call.
    ''' </summary>
    Private Function MergeACTVariableOpportunityLineItemsObject(ByVal TextControl As TextControl) As Boolean

        Try

            If CurrentOpportunity Is Nothing Then Throw New Exception("Could not merge: No opportunity attached.")

            '//// Get table in the temporary document
            Dim tbl As Table
            tbl = TextControl.Tables.GetItem()
            ' Only this table, fetched by id, is read and filled below.
            tbl = TextControl.Tables.GetItem(101)

            '/// Get cell row
            Dim COLCost As Integer = -1
            ' Each COL variable holds the 1-based column whose header cell holds that placeholder;
            ' -1 means it was not found, and that value is then left out of every product row.
            Dim COLDiscount As Integer = -1
            Dim COLAdjPrice As Integer = -1
            Dim COLItemNum As Integer = -1
            Dim COLName As Integer = -1
            Dim COLPosition As Integer = -1
            Dim COLPrice As Integer = -1
            Dim COLQuantity As Integer = -1
            Dim COLTotal As Integer = -1
            ' The header row is looked for in row 2 first, so row 1 can hold a title or column
            ' captions.
            Dim Row As Integer = 2
            Dim Col As Integer = 1

            ' The loop only counts columns, and Col walks them from 1 onward. Both sides of each
            ' Case are uppercased, so the match ignores case but must equal the whole cell text: a
            ' cell holding "<opp_li:price>" sets COLPrice, while " <OPP_LI:Price>" with a leading
            ' space matches nothing. If two cells hold the same placeholder, the later column
            ' wins.
            For Each pTCell As TableColumn In tbl.Columns

                Select Case tbl.Cells(Row, Col).Text.ToUpper

                    Case "<OBJ:OPPORTUNITYLINEITEM.OPP_LI:Cost>".ToUpper,
                         "<OPP_LI:Cost>".ToUpper
                        COLCost = Col
                    Case "<OBJ:OPPORTUNITYLINEITEM.OPP_LI:Discount>".ToUpper,
                         "<OPP_LI:Discount>".ToUpper
                        COLDiscount = Col
                    Case "<OBJ:OPPORTUNITYLINEITEM.OPP_LI:AdjPrice>".ToUpper,
                         "<OPP_LI:AdjPrice>".ToUpper
                        COLAdjPrice = Col

                    Case "<OBJ:OPPORTUNITYLINEITEM.OPP_LI:ItemNumber(SKU)>".ToUpper,
                         "<OPP_LI:ItemNumber(SKU)>".ToUpper
                        COLItemNum = Col
                    Case "<OBJ:OPPORTUNITYLINEITEM.OPP_LI:Name>".ToUpper,
                         "<OPP_LI:Name>".ToUpper
                        COLName = Col
                    Case "<OBJ:OPPORTUNITYLINEITEM.OPP_LI:Position>".ToUpper,
                         "<OPP_LI:Position>".ToUpper
                        COLPosition = Col
                    Case "<OBJ:OPPORTUNITYLINEITEM.OPP_LI:Price>".ToUpper,
                         "<OPP_LI:Price>".ToUpper
                        COLPrice = Col
                    Case "<OBJ:OPPORTUNITYLINEITEM.OPP_LI:Quantity>".ToUpper,
                         "<OPP_LI:Quantity>".ToUpper
                        COLQuantity = Col
                    Case "<OBJ:OPPORTUNITYLINEITEM.OPP_LI:Total>".ToUpper,
                         "<OPP_LI:Total>".ToUpper
                        COLTotal = Col
                    Case Else
                        'DoNothing -- 
                End Select

                ' Col has to be advanced by hand because For Each over the columns gives no index.
                Col += 1

            Next

            '/// If we dont have a header.
            '/// We Must asume default was not changed. "2"
            If COLCost = -1 And COLDiscount = -1 And COLAdjPrice = -1 And _
                COLItemNum = -1 And COLName = -1 And _
                COLPosition = -1 And COLPrice = -1 And COLQuantity = -1 And _
                COLTotal = -1 Then

                ' Row 1 is tried only when row 2 matched no placeholder at all. Row then stays 1,
                ' so the first product is written over the placeholder row itself. If neither row
                ' matches, every COL stays -1, the product loop writes nothing and the function
                ' still returns True.
                Row = 1
                Col = 1

                For Each pTCell As TableColumn In tbl.Columns

                    Select Case tbl.Cells(Row, Col).Text.ToUpper

                        Case "<OBJ:OPPORTUNITYLINEITEM.OPP_LI:Cost>".ToUpper,
                             "<OPP_LI:Cost>".ToUpper
                            COLCost = Col
                        Case "<OBJ:OPPORTUNITYLINEITEM.OPP_LI:Discount>".ToUpper,
                             "<OPP_LI:Discount>".ToUpper
                            COLDiscount = Col
                        Case "<OBJ:OPPORTUNITYLINEITEM.OPP_LI:AdjPrice>".ToUpper,
                             "<OPP_LI:AdjPrice>".ToUpper
                            COLAdjPrice = Col

                        Case "<OBJ:OPPORTUNITYLINEITEM.OPP_LI:ItemNumber(SKU)>".ToUpper,
                             "<OPP_LI:ItemNumber(SKU)>".ToUpper
                            COLItemNum = Col
                        Case "<OBJ:OPPORTUNITYLINEITEM.OPP_LI:Name>".ToUpper,
                             "<OPP_LI:Name>".ToUpper
                            COLName = Col
                        Case "<OBJ:OPPORTUNITYLINEITEM.OPP_LI:Position>".ToUpper,
                             "<OPP_LI:Position>".ToUpper
                            COLPosition = Col
                        Case "<OBJ:OPPORTUNITYLINEITEM.OPP_LI:Price>".ToUpper,
                             "<OPP_LI:Price>".ToUpper
                            COLPrice = Col
                        Case "<OBJ:OPPORTUNITYLINEITEM.OPP_LI:Quantity>".ToUpper,
                             "<OPP_LI:Quantity>".ToUpper
                            COLQuantity = Col
                        Case "<OBJ:OPPORTUNITYLINEITEM.OPP_LI:Total>".ToUpper,
                             "<OPP_LI:Total>".ToUpper
                            COLTotal = Col
                        Case Else
                            'DoNothing -- 
                    End Select

                    Col += 1

                Next

            End If

            ' Counter is the 1-based value written to the Position column, so the third product
            ' gets "3".
            Dim Counter As Integer = 1

            '//// Counter increments for every Opportunity Line written.
            '//// Counter starts at 1.
            For Each oli As Act.Framework.Opportunities.OpportunityProduct In CurrentOpportunity.GetProducts(Nothing)

                ' Products go to consecutive rows from the header row down, so the placeholder row
                ' is overwritten by the first product. No rows are inserted here, so the table
                ' layout must already provide a row at each index used.
                If COLItemNum <> -1 Then tbl.Cells(Row, COLItemNum).Text = oli.ItemNumber.ToString
                If COLName <> -1 Then tbl.Cells(Row, COLName).Text = oli.Name.ToString
                If COLPosition <> -1 Then tbl.Cells(Row, COLPosition).Text = Counter.ToString


                ' Each formatted column follows the same steps. It reads a format from
                ' preferences, and if the format is empty it saves and uses a default. If the read
                ' or the format fails, it writes the value with the fixed default. Here
                ' Cost.FormatString defaults to "c", so a cost of 12.5 shows in the current
                ' culture's currency form with two decimals.
                If COLCost <> -1 Then
                    Try
                        Dim strCostFormat As String = Gallanex.Common.DocEngine.Preferences.GetValue("Cost.FormatString")
                        If strCostFormat = String.Empty Then Gallanex.Common.DocEngine.Preferences.SetValue("Cost.FormatString", "c") : strCostFormat = "c"
                        tbl.Cells(Row, COLCost).Text = oli.Cost.ToString(strCostFormat)
                    Catch ex As Exception
                        tbl.Cells(Row, COLCost).Text = oli.Cost.ToString("c")
                    End Try
                End If

                ' The "p" default multiplies by 100 and adds the culture's percent sign, so a
                ' discount of 0.1 shows as 10.00 with a percent sign.
                If COLDiscount <> -1 Then
                    Try
                        Dim strDiscFormat As String = Gallanex.Common.DocEngine.Preferences.GetValue("Discount.FormatString")
                        If strDiscFormat = String.Empty Then Gallanex.Common.DocEngine.Preferences.SetValue("Discount.FormatString", "p") : strDiscFormat = "p"
                        tbl.Cells(Row, COLDiscount).Text = oli.Discount.ToString(strDiscFormat)
                    Catch ex As Exception
                        tbl.Cells(Row, COLDiscount).Text = oli.Discount.ToString("p")
                    End Try
                End If

                ' The AdjPrice column is filled from DiscountPrice.
                If COLAdjPrice <> -1 Then
                    Try
                        Dim AdjPriceFormat As String = Gallanex.Common.DocEngine.Preferences.GetValue("AdjPrice.FormatString")
                        If AdjPriceFormat = String.Empty Then Gallanex.Common.DocEngine.Preferences.SetValue("AdjPrice.FormatString", "c") : AdjPriceFormat = "c"
                        tbl.Cells(Row, COLAdjPrice).Text = oli.DiscountPrice.ToString(AdjPriceFormat)
                    Catch ex As Exception
                        tbl.Cells(Row, COLAdjPrice).Text = oli.DiscountPrice.ToString("c")
                    End Try
                End If

                If COLPrice <> -1 Then
                    Try
                        Dim strPriceFormat As String = Gallanex.Common.DocEngine.Preferences.GetValue("Price.FormatString")
                        If strPriceFormat = String.Empty Then Gallanex.Common.DocEngine.Preferences.SetValue("Price.FormatString", "c") : strPriceFormat = "c"
                        tbl.Cells(Row, COLPrice).Text = oli.Price.ToString(strPriceFormat)
                    Catch ex As Exception
                        tbl.Cells(Row, COLPrice).Text = oli.Price.ToString("c")
                    End Try
                End If

                ' The "N2" default gives two decimals with group separators, so a quantity of 3
                ' shows as "3.00". Unlike the other columns, the fallback here uses plain ToString
                ' with no format.
                If COLQuantity <> -1 Then
                    Try
                        Dim strQuantFormat As String = Gallanex.Common.DocEngine.Preferences.GetValue("Quantity.FormatString")
                        If strQuantFormat = String.Empty Then Gallanex.Common.DocEngine.Preferences.SetValue("Quantity.FormatString", "N2") : strQuantFormat = "N2"
                        tbl.Cells(Row, COLQuantity).Text = oli.Quantity.ToString(strQuantFormat)
                    Catch ex As Exception
                        tbl.Cells(Row, COLQuantity).Text = oli.Quantity.ToString()
                    End Try
                End If

                If COLTotal <> -1 Then
                    Try
                        Dim strTotalFormat As String = Gallanex.Common.DocEngine.Preferences.GetValue("Total.FormatString")
                        If strTotalFormat = String.Empty Then Gallanex.Common.DocEngine.Preferences.SetValue("Total.FormatString", "c") : strTotalFormat = "c"
                        tbl.Cells(Row, COLTotal).Text = oli.Total.ToString(strTotalFormat)
                    Catch ex As Exception
                        tbl.Cells(Row, COLTotal).Text = oli.Total.ToString("c")
                    End Try
                End If

                ' Row and Counter advance together, once per product, whether or not any column
                ' was written.
                Row += 1
                Counter += 1

            Next

        Catch ex As Exception
            ' Every failure, including the missing-opportunity check above, reaches the caller
            ' through this rethrow.
            Throw ex
        End Try

        Return True

    End Function

#End Region

#Region " Userfields "

    ''' <summary>
    ''' Currently only works for just on entity datatypes
    ''' </summary>
    ''' <remarks></remarks>
    Private Function MergeACTFieldforMathFormula(ByVal FieldName As String,
                                                 ByVal EntityToMerge As CustomSubEntityGallanex) As Object

        ' [return] stays Nothing unless a branch sets it, and the checks at the end turn Nothing
        ' or an empty string into EmptyReturnString.
        Dim [return] As Object = Nothing

        ' The token is trimmed and uppercased, so every test below is case-insensitive against
        ' uppercase literals, and the names passed on are uppercase as well.
        FieldName = FieldName.ToString.Trim.ToUpper

        ' IndexOf finds the text anywhere in the token, not only at its start, so the order of
        ' these tests decides which branch a token takes; the first match wins.
        If FieldName.IndexOf("MY:") <> -1 Or FieldName.IndexOf("[ACTFIELD]MY:") <> -1 Then

        ElseIf FieldName.IndexOf("L:") <> -1 Or FieldName.IndexOf("[ACTFIELD]L:") <> -1 Then

        ElseIf FieldName.IndexOf("[ACTFIELD]OBJ:OPPORTUNITY.") <> -1 Then

            If System.Reflection.Assembly.GetEntryAssembly().GetName().Version > New Version(12, 0, 0, 0) Then

            Else

            End If

        ElseIf FieldName.IndexOf("[ACTFIELD]OBJ:ACTIVITY.") <> -1 Then

        ElseIf FieldName.IndexOf("[ACTFIELD]TBL_ACTIVITY.") <> -1 Or FieldName.IndexOf("[ACTFIELD]ACTIVITY.") <> -1 Then

        ElseIf FieldName.IndexOf("[ACTFIELD]TBL_GROUP.") <> -1 Or FieldName.IndexOf("[ACTFIELD]GROUP.") <> -1 Or FieldName.IndexOf("[ACTFIELD]CUST_GROUPSTABLE") <> -1 Then

        ElseIf FieldName.IndexOf("[ACTFIELD]TBL_COMPANY.") <> -1 Or FieldName.IndexOf("[ACTFIELD]COMPANY.") <> -1 Or FieldName.IndexOf("[ACTFIELD]CUST_COMPANYTABLE") <> -1 Then


        Else

            ' Only a token that starts with "CONTACT." takes this branch; a token that still
            ' carries the [ACTFIELD] prefix goes to the entity lookup below. The field passed on
            ' is everything after the first "]". With no "]", IndexOf is -1 and the whole token
            ' is passed.
            If FieldName.StartsWith("CONTACT.") Then

                [return] = Contacts.GetTableValueforMathFormula(HostFramework,
                                                               FieldName.Substring(FieldName.IndexOf("]") + 1),
                                                               CurrentContact, EmptyReturnString)
            Else

                Try

                    ' These fallback names contain lowercase letters, so they can never be found
                    ' in the uppercased FieldName. A manager that is not set therefore never
                    ' matches.
                    Dim strEntity As String = "Unused_Entity_Name"
                    Dim strEntityParent As String = "Unused_EntityParent_Name"
                    Dim strEntityListChild As String = "Unused_EntityListChild_Name"

                    If (Entity IsNot Nothing) Then strEntity = "CUST_" & EntityManager.ManagedEntity.Name & "."
                    If (EntityParentManager IsNot Nothing) Then strEntityParent = "CUST_" & EntityParentManager.ManagedEntity.Name & "."
                    If (EntityListChildManager IsNot Nothing) Then strEntityListChild = "CUST_" & EntityListChildManager.ManagedEntity.Name & "."

                    ' Entity is tested before the parent, so a token that contains both prefixes
                    ' resolves against Entity.
                    If FieldName.Contains(strEntity) Or FieldName.Contains(strEntityParent) Then
                        Dim DuckingFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = Nothing

                        ' The "[ACTFIELD]" tag is removed and the text after the first dot is
                        ' kept. For example, "[ACTFIELD]CUST_ORDERS.AMOUNT" becomes "AMOUNT",
                        ' which is then looked up in the chosen manager.
                        Dim StringFieldName As String = FieldName.Replace("[ACTFIELD]", "").Substring((FieldName.Replace("[ACTFIELD]", "").IndexOf(".") + 1))

                        If FieldName.Contains(strEntity) Then
                            DuckingFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(StringFieldName, EntityManager)
                            ' The EntityToMerge argument is replaced here, so the value read comes
                            ' from Entity or EntityParent, not from what the caller passed.
                            EntityToMerge = Entity
                        Else
                            DuckingFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(StringFieldName, EntityParentManager)
                            EntityToMerge = EntityParent
                        End If


                        If (DuckingFieldDescriptor IsNot Nothing) Then

                            Select Case DuckingFieldDescriptor.ACTFieldType

                                ' The stored RTF is turned into plain text through a new
                                ' RichTextBox and wrapped in double quotes. If that fails, the
                                ' field name is returned instead of a value.
                                Case Act.Framework.Database.FieldDataType.Memo '' Rich TEXT is Memo fields

                                    Try
                                        [return] = Gallanex.Common.Classes.RTF.ConvertRTFtoTXT(CType(DuckingFieldDescriptor.GetValue(EntityToMerge), String), New System.Windows.Forms.RichTextBox)
                                        [return] = """" + CType([return], String) + """"
                                    Catch ex As Exception
                                        [return] = StringFieldName
                                    End Try

                                ' The raw value is returned unformatted, whatever its type.
                                Case Act.Framework.Database.FieldDataType.User

                                    Try
                                        [return] = DuckingFieldDescriptor.GetValue(EntityToMerge)
                                    Catch ex As Exception
                                        [return] = StringFieldName
                                    End Try

                                ' The date and number cases below all pass the value through a
                                ' composite format string from preferences, keyed by the field
                                ' type. A stored format that is not valid throws a
                                ' FormatException; the outer catch then returns the whole
                                ' uppercased token.
                                Case Act.Framework.Database.FieldDataType.AnnualEvent

                                    Dim Format As String = Gallanex.Common.DocEngine.Preferences.GetValue("FieldDataType.AnnualEvent")

                                    If Format = String.Empty Then Gallanex.Common.DocEngine.Preferences.SetValue("FieldDataType.AnnualEvent", "{0:d}") : Format = "{0:d}"

                                    [return] = String.Format(Format, DuckingFieldDescriptor.GetValue(EntityToMerge))

                                Case Act.Framework.Database.FieldDataType.Currency

                                    Dim Format As String = Gallanex.Common.DocEngine.Preferences.GetValue("FieldDataType.Currency")

                                    If Format = String.Empty Then Gallanex.Common.DocEngine.Preferences.SetValue("FieldDataType.Currency", "{0:c}") : Format = "{0:c}"

                                    [return] = String.Format(Format, DuckingFieldDescriptor.GetValue(EntityToMerge))

                                Case Act.Framework.Database.FieldDataType.Date

                                    Dim Format As String = Gallanex.Common.DocEngine.Preferences.GetValue("FieldDataType.Date")

                                    If Format = String.Empty Then Gallanex.Common.DocEngine.Preferences.SetValue("FieldDataType.Date", "{0:d}") : Format = "{0:d}"

                                    [return] = String.Format(Format, DuckingFieldDescriptor.GetValue(EntityToMerge))

                                Case Act.Framework.Database.FieldDataType.DateTime

                                    Dim Format As String = Gallanex.Common.DocEngine.Preferences.GetValue("FieldDataType.DateTime")

                                    ' The DateTime default "{0:d}" is the short date pattern, so
                                    ' the time part does not appear unless the preference is
                                    ' changed.
                                    If Format = String.Empty Then Gallanex.Common.DocEngine.Preferences.SetValue("FieldDataType.DateTime", "{0:d}") : Format = "{0:d}"

                                    [return] = String.Format(Format, DuckingFieldDescriptor.GetValue(EntityToMerge))

                                Case Act.Framework.Database.FieldDataType.Time

                                    Dim Format As String = Gallanex.Common.DocEngine.Preferences.GetValue("FieldDataType.Time")

                                    If Format = String.Empty Then Gallanex.Common.DocEngine.Preferences.SetValue("FieldDataType.Time", "{0:t}") : Format = "{0:t}"

                                    [return] = String.Format(Format, DuckingFieldDescriptor.GetValue(EntityToMerge))

                                Case Act.Framework.Database.FieldDataType.Decimal

                                    Dim Format As String = Gallanex.Common.DocEngine.Preferences.GetValue("FieldDataType.Decimal")

                                    If Format = String.Empty Then Gallanex.Common.DocEngine.Preferences.SetValue("FieldDataType.Decimal", "{0:n}") : Format = "{0:n}"

                                    [return] = String.Format(Format, DuckingFieldDescriptor.GetValue(EntityToMerge))

                                Case Act.Framework.Database.FieldDataType.Number

                                    Dim Format As String = Gallanex.Common.DocEngine.Preferences.GetValue("FieldDataType.Number")

                                    ' With "{0:n0}", 1234.5 becomes "1,235" under en-US: it is
                                    ' rounded to a whole number and grouped.
                                    If Format = String.Empty Then Gallanex.Common.DocEngine.Preferences.SetValue("FieldDataType.Number", "{0:n0}") : Format = "{0:n0}"

                                    [return] = String.Format(Format, DuckingFieldDescriptor.GetValue(EntityToMerge))

                                Case Act.Framework.Database.FieldDataType.YesNo

                                    ' The preference holds two words split at the first colon:
                                    ' true gives the text before it, anything else the text after
                                    ' it. With "Yes:No", a true field gives "Yes". With no colon,
                                    ' a true value makes Substring(0, -1) throw and the catch
                                    ' returns the value's own text, while a false value returns
                                    ' the whole preference string.
                                    Try
                                        Dim YesNoFormat As String = Gallanex.Common.DocEngine.Preferences.GetValue("FieldDataType.YesNo")

                                        If YesNoFormat = String.Empty Then Gallanex.Common.DocEngine.Preferences.SetValue("FieldDataType.YesNo", "TRUE:FALSE") : YesNoFormat = "TRUE:FALSE"

                                        If DuckingFieldDescriptor.GetValue(EntityToMerge) = True Then
                                            ' These Returns leave at once and skip the final
                                            ' checks for Nothing and empty results.
                                            Return YesNoFormat.Substring(0, YesNoFormat.IndexOf(":"))
                                        Else
                                            Return YesNoFormat.Substring(YesNoFormat.IndexOf(":") + 1)
                                        End If

                                    Catch ex As Exception
                                        [return] = DuckingFieldDescriptor.GetValue(EntityToMerge).ToString
                                    End Try

                                Case Else

                                    Try
                                        ' If GetValue gives Nothing, ToString throws, and the
                                        ' catch stores Nothing. The check below then turns that
                                        ' into the field name.
                                        [return] = DuckingFieldDescriptor.GetValue(EntityToMerge).ToString
                                    Catch ex As Exception
                                        [return] = DuckingFieldDescriptor.GetValue(EntityToMerge)
                                    End Try

                            End Select


                            If [return] Is Nothing Then [return] = StringFieldName 'Field name not valid!

                            If DuckingFieldDescriptor.ACTFieldType <> Act.Framework.Database.FieldDataType.User Then
                                ' An empty result becomes EmptyReturnString for every type but
                                ' User. Because the check at the end treats any empty string the
                                ' same way, an empty User string ends the same.
                                If [return] = String.Empty Then [return] = EmptyReturnString
                            End If
                        Else
                            ' When no descriptor matches the name, the bare field name becomes the
                            ' result, so it shows in the formula text.
                            [return] = StringFieldName 'Field name not valid!
                        End If
                    ElseIf FieldName.Contains(strEntityListChild) Then
                        ''Do Nothing.

                    Else

                        If EntityDataRow IsNot Nothing Then
                            If EntityDataRow.Table.Columns(FieldName.Replace("[ACTFIELD]", "")) IsNot Nothing Then
                            End If
                        Else
                            ' With no EntityDataRow, the token falls back to the contact lookup,
                            ' using everything after the first "]".
                            [return] = Contacts.GetTableValueforMathFormula(HostFramework, FieldName.Substring(FieldName.IndexOf("]") + 1), CurrentContact, EmptyReturnString)
                        End If
                    End If

                Catch ex As Gallanex.Common.Classes.ExceptionCustom.ACTFieldNotFound
                    ' Only ACTFieldNotFound reaches the caller. Any other failure in this block
                    ' makes the uppercased token itself the result.
                    Throw ex

                Catch ex As Exception
                    [return] = FieldName
                End Try

            End If
        End If

        ' These last checks mean a caller gets EmptyReturnString, never Nothing or "", unless a
        ' YesNo branch has already returned.
        If TypeOf ([return]) Is String Then If [return].ToString = String.Empty Then [return] = EmptyReturnString

        If [return] Is Nothing Then [return] = EmptyReturnString

        Return [return]

    End Function

#End Region

#End Region


End Class
