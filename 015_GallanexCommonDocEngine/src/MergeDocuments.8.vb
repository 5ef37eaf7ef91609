' Fills one column of a Word table with the line items of the current opportunity, driving Word
' through late-bound calls on the passed Word object. The products are fetched first, optionally
' sorted by the field named in the "Product.SortOrderField" preference. Next the first product's
' value for the requested property is formatted. Then the placeholder text is found in the
' document, and each product's value is written into successive rows of the first table in the
' selection, inserting rows when asked. Number formats come from the shared Preferences dataset,
' and an empty format is replaced by a default that is written back there. The first product's
' formatted value is returned to the caller.
Imports Gallanex.Common
Imports Gallanex.Common.Classes
Imports System.Reflection
Imports Act.Framework
Imports Gallanex.Common.Utilities
Imports System.Collections.Generic
Imports System.Windows.Forms
Imports System.Runtime.InteropServices.Marshal
Imports PdfMetamorphosis
Imports Gallanex.Common.Reporting
Imports System.Xml.Xsl
Imports System.Drawing
Imports System.Data
Imports System.ComponentModel
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports DevExpress.XtraEditors
Imports Gallanex.Common.GlobalSettings

Partial Public Class MergeDocuments


#Region " Public functions/methods "

#Region " ReplaceVariables "
#End Region '  ReplaceVariables 

#End Region '  Public functions/methods 

#Region " Private methhods and functions "
#Region "Word"


    ''' <summary>
    ''' Writes the products' PropertyName values into the Word table column where FindValue (or
    ''' "OPP_LI:" &amp; PropertyName when FindValue is empty) is found, and returns the first
    ''' product's formatted value. It returns an empty string when the opportunity has no products,
    ''' and EmptyReturnString when that value is Nothing. The value is returned even when the
    ''' placeholder is not found. Any exception escapes to the caller through the outer Catch.
    ''' </summary>
    Private Function MergeWordVariableOpportunityLineItemsObjectMutable(ByVal oWord As Object, ByVal PropertyName As String, ByVal AutoExpandWordTable As Boolean, ByVal FindValue As String, ByVal Preferences As Gallanex.Common.DocEngine.PreferencesDataSet) As Object
        Try

            'Declare variables and get the properties.
            Dim strFormatString As String
            Dim ProductFieldDescriptorListSorter As Act.Framework.MutableEntities.MutableEntityFieldDescriptor = Nothing
            Dim objReturnValue() As Object = CType(Array.CreateInstance(GetType(Object), 1), Object())
            objReturnValue(0) = Nothing
            Dim strReturnValue As String = Nothing


            ' Get the list of product field descriptors
            For Each mefd As Act.Framework.MutableEntities.MutableEntityFieldDescriptor In HostFramework.Products.OpportunityProductManager.GetMutableEntityFieldDescriptors
                ' Descriptors without a display name are skipped, so the string comparison below
                ' never sees Nothing.
                If Not mefd.DisplayName Is Nothing Then
                    ' A product field is the sort key only when its display name exactly equals
                    ' the "Product.SortOrderField" preference; the comparison is case-sensitive
                    ' under the default Option Compare Binary.
                    If mefd.DisplayName = Preferences.GetValue("Product.SortOrderField") Then
                        ProductFieldDescriptorListSorter = mefd
                        ' The first matching descriptor wins; later fields with the same display
                        ' name are ignored.
                        Exit For
                    End If
                End If
            Next

            ' Set up Sorter Arrays
            Dim productSorter() As Act.Shared.Collections.SortCriteria
            Dim ProdSorter As Act.Shared.Collections.SortCriteria
            ' Get a list for the current opportunity
            Dim colProducts As Object

            ' If we have a sort order then create our sorter
            If Not ProductFieldDescriptorListSorter Is Nothing Then
                ' Create our sort Key
                ReDim productSorter(0)


                'Create the sort object
                ProdSorter = New Act.Shared.Collections.SortCriteria(ProductFieldDescriptorListSorter, System.ComponentModel.ListSortDirection.Ascending)
                ' Create our array
                Dim sortInfo(0) As Act.Shared.Collections.SortCriteria
                ' One ascending criterion on the chosen field forms the whole sort key; no
                ' secondary key breaks ties.
                sortInfo(0) = New Act.Shared.Collections.SortCriteria(ProductFieldDescriptorListSorter, System.ComponentModel.ListSortDirection.Ascending)

                productSorter = sortInfo
                colProducts = CurrentOpportunity.GetProducts(productSorter)
                ' If Version < 12
                If System.Reflection.Assembly.GetEntryAssembly.GetName().Version < New System.Version(12, 0, 0, 0) Then
                    ' Apply sort to list
                    colProducts.sort(productSorter)
                End If

            Else
                ' With no matching sort field, products stay in the order GetProducts returns
                ' them.
                colProducts = CurrentOpportunity.GetProducts(Nothing)
            End If
            ' Holds the first product's formatted value, which becomes the function's return
            ' value; the table loop below recomputes the same kinds of values for every product
            ' into ColItem.
            Dim FinalFindValue As Object = Nothing

            'Set up Find object
            If colProducts.Count = 0 Then
                ' An empty string is not Nothing, so the check before Return leaves it as ""
                ' rather than EmptyReturnString.
                FinalFindValue = ""
            Else
                ' Only the first product is used to build the return value; all products,
                ' including this one, are handled again in the table loop.
                Dim oFirstProduct As Act.Framework.Opportunities.OpportunityProduct = colProducts(0)

                ' PropertyName is matched case-insensitively against both short names such as
                ' "Cost" and table-qualified names such as "PRODUCT_SERVICE.UNITCOST", which map
                ' to the same product property.
                Select Case PropertyName.ToUpper
                    Case "ItemNumber".ToUpper
                        FinalFindValue = CallByName(oFirstProduct, "ItemNumber", CallType.Get)
                    Case "Name".ToUpper
                        FinalFindValue = CallByName(oFirstProduct, "Name", CallType.Get)
                    Case "Position".ToUpper
                        ' The first product's position is always "1", matching zRow + 1 for zRow =
                        ' 0 in the loop.
                        FinalFindValue = "1"
                    Case "Cost".ToUpper, "PRODUCT_SERVICE.UNITCOST"
                        'Put in default product information
                        FinalFindValue = CDec(CallByName(oFirstProduct, "Cost", CallType.Get)).ToString("c")
                        Try

                            'CR9501 Added the below code for adding the Cost column to the Opportunity Line Items in the Merge Opportunities functionality.
                            Dim CostFormat As String

                            ' An empty "Cost.FormatString" preference becomes "c", and that
                            ' default is stored back into Preferences so later lookups in this
                            ' call and in other calls read "c".
                            CostFormat = Preferences.GetValue("Cost.FormatString")

                            If CostFormat = String.Empty Then
                                Preferences.SetValue("Cost.FormatString", "c")
                                CostFormat = "c"
                            End If
                            Dim cost As Decimal = CDec(CallByName(oFirstProduct, "Cost", CallType.Get))
                            ' With the default "c", a cost of 12.5 is formatted in the current
                            ' culture's currency format, for example "$12.50" under en-US.
                            FinalFindValue = cost.ToString(CostFormat)
                        Catch ex As Exception
                            ' When the preference holds a format string that Decimal.ToString
                            ' rejects, or the value cannot be converted, the raw property value is
                            ' used unformatted.
                            FinalFindValue = CallByName(oFirstProduct, "Cost", CallType.Get)
                        End Try
                    Case "Discount".ToUpper, "PRODUCT_SERVICE.UNITDISCOUNT"
                        'Put in default product information
                        FinalFindValue = CDec(CallByName(oFirstProduct, "Discount", CallType.Get)).ToString("p")
                        Try

                            Dim DiscountFormat As String

                            DiscountFormat = Preferences.GetValue("Discount.FormatString")

                            If DiscountFormat = String.Empty Then
                                Preferences.SetValue("Discount.FormatString", "p")
                                DiscountFormat = "p"
                            End If
                            ' For the "p" format the stored discount is divided by 100 before
                            ' percent formatting. A Discount of 15 becomes 0.15, which "p" shows
                            ' as "15.00 %" or "15.00%", depending on culture.
                            If DiscountFormat = "p" Then

                                Dim discount As Decimal = CDec(oFirstProduct.Discount / 100)
                                FinalFindValue = discount.ToString("p")
                            ElseIf DiscountFormat <> "p" Then

                                ' Any other discount format is applied to the stored number as it
                                ' is, without dividing by 100.
                                Dim discount As Decimal = CDec(CallByName(oFirstProduct, "Discount", CallType.Get))
                                FinalFindValue = discount.ToString(DiscountFormat)
                            Else

                            End If

                        Catch ex As Exception
                            ' On failure, the first product's discount falls back to its default
                            ' Decimal text, not the raw object used in the table loop.
                            Dim discount As Decimal = CDec(oFirstProduct.Discount)
                            FinalFindValue = discount.ToString
                        End Try
                    Case "AdjPrice".ToUpper, "PRODUCT_SERVICE.DISCOUNTPRICE"
                        'Put in default product information
                        FinalFindValue = CDec(CallByName(oFirstProduct, "DiscountPrice", CallType.Get)).ToString("c")
                        Try

                            Dim DiscountPriceFormat As String

                            ' "AdjPrice" maps to the product's DiscountPrice property, formatted
                            ' with the "AdjPrice.FormatString" preference, which defaults to "c".
                            DiscountPriceFormat = Preferences.GetValue("AdjPrice.FormatString")
                            If DiscountPriceFormat = String.Empty Then
                                Preferences.SetValue("AdjPrice.FormatString", "c")
                                DiscountPriceFormat = "c"
                            End If

                            Dim namePrice As Decimal = CDec(CallByName(oFirstProduct, "DiscountPrice", CallType.Get))
                            FinalFindValue = namePrice.ToString(DiscountPriceFormat)
                        Catch ex As Exception
                            FinalFindValue = CallByName(oFirstProduct, "DiscountPrice", CallType.Get)
                        End Try
                    Case "Price".ToUpper, "PRODUCT_SERVICE.UNITPRICE"
                        'Put in default product information
                        FinalFindValue = CDec(CallByName(oFirstProduct, "Price", CallType.Get)).ToString("c")
                        Try

                            Dim PriceFormat As String

                            ' Price follows the same pattern as Cost, using the
                            ' "Price.FormatString" preference, which defaults to "c".
                            PriceFormat = Preferences.GetValue("Price.FormatString")
                            If PriceFormat = String.Empty Then
                                Preferences.SetValue("Price.FormatString", "c")
                                PriceFormat = "c"
                            End If

                            Dim namePrice As Decimal = CDec(CallByName(oFirstProduct, "Price", CallType.Get))
                            FinalFindValue = namePrice.ToString(PriceFormat)
                        Catch ex As Exception
                            FinalFindValue = CallByName(oFirstProduct, "Price", CallType.Get)
                        End Try
                    Case "Quantity".ToUpper, "PRODUCT_SERVICE.QUANTITY"
                        'Put in default product information
                        FinalFindValue = CDec(CallByName(oFirstProduct, "Quantity", CallType.Get)).ToString("N2")
                        Try

                            Dim QuantityFormat As String

                            ' Quantity defaults to "N2", so a quantity of 3 is shown as "3.00" and
                            ' 1234.5 as "1,234.50" under en-US.
                            QuantityFormat = Preferences.GetValue("Quantity.FormatString")
                            If QuantityFormat = String.Empty Then
                                Preferences.SetValue("Quantity.FormatString", "N2")
                                QuantityFormat = "N2"
                            End If

                            Dim quantity As Decimal = CDec(CallByName(oFirstProduct, "Quantity", CallType.Get))
                            FinalFindValue = quantity.ToString(QuantityFormat)
                        Catch ex As Exception
                            FinalFindValue = CallByName(oFirstProduct, "Quantity", CallType.Get)
                        End Try
                    Case "Total".ToUpper, "PRODUCT_SERVICE.EXTENDEDAMT"
                        'Put in default product information
                        FinalFindValue = CDec(CallByName(oFirstProduct, "Total", CallType.Get)).ToString("c")
                        Try

                            Dim CostFormat As String

                            ' Total uses the "Total.FormatString" preference, which defaults to
                            ' "c"; the variable name CostFormat here refers to that Total format.
                            CostFormat = Preferences.GetValue("Total.FormatString")

                            If CostFormat = String.Empty Then
                                Preferences.SetValue("Total.FormatString", "c")
                                CostFormat = "c"
                            End If
                            Dim cost As Decimal = CDec(CallByName(oFirstProduct, "Total", CallType.Get))
                            FinalFindValue = cost.ToString(CostFormat)
                        Catch ex As Exception
                            FinalFindValue = CallByName(oFirstProduct, "Total", CallType.Get)
                        End Try

                    ' Any other name is treated as a product field, looked up through its column
                    ' name instead of a fixed property.
                    Case Else
                        Try
                            ' Get the field descriptor for the opportunity product specified by the PropertyName value
                            Dim ProductFieldDescriptor As Act.Framework.MutableEntities.MutableEntityFieldDescriptor = Opportunities.GetProductFieldDescriptorByColumnName(HostFramework, PropertyName.ToUpper)
                            ' A first lookup with the whole upper-cased name that finds nothing is
                            ' retried with the part after the first dot, so "CUSTOM.Color" is
                            ' retried as "Color". With no dot, IndexOf returns -1, so the retry
                            ' uses the whole name in its original case.
                            If ProductFieldDescriptor Is Nothing Then
                                ' If null then the value might be specified using a table name, we look for the column name in such cases
                                ProductFieldDescriptor = Opportunities.GetProductFieldDescriptorByColumnName(HostFramework, PropertyName.Substring(PropertyName.IndexOf(".") + 1))
                            End If
                            ' If descriptor found use it to get the value
                            If Not ProductFieldDescriptor Is Nothing Then
                                ' The field's type selects the format: "d" (short date) for dates.
                                ' Booleans and combo values are not affected by that format and
                                ' come out as their plain text.
                                Select Case ProductFieldDescriptor.ACTFieldType
                                    Case CDA.BooleanField, CDA.ManyToOneCombo, CDA.MultiSelectCombo, CDA.DateField
                                        FinalFindValue = String.Format("{0:d}", ProductFieldDescriptor.GetValue(oFirstProduct))
                                    Case CDA.TimeField
                                        FinalFindValue = String.Format("{0:t}", ProductFieldDescriptor.GetValue(oFirstProduct))
                                    Case CDA.IntegerField
                                        ' Integers get group separators and no decimals, so 12345
                                        ' becomes "12,345" under en-US.
                                        FinalFindValue = String.Format("{0:n0}", ProductFieldDescriptor.GetValue(oFirstProduct))
                                    Case CDA.FloatField
                                        ' Float fields are shown as currency, even when they do
                                        ' not hold money.
                                        FinalFindValue = String.Format("{0:c}", ProductFieldDescriptor.GetValue(oFirstProduct))
                                    Case CDA.StringField
                                        ' String fields may hold RTF, which is converted to plain
                                        ' text through a RichTextBox before insertion.
                                        FinalFindValue = Gallanex.Common.Classes.RTF.ConvertRTFtoTXT(CStr(ProductFieldDescriptor.GetValue(oFirstProduct)), New RichTextBox)
                                    Case CDA.ImageField
                                        If Not ProductFieldDescriptor.GetValue(oFirstProduct) Is Nothing Then
                                            ' Image values are kept as objects, not text, so the
                                            ' table code can paste bitmaps.
                                            FinalFindValue = ProductFieldDescriptor.GetValue(oFirstProduct)
                                        Else
                                            FinalFindValue = Nothing
                                        End If
                                    Case Else
                                        If Not ProductFieldDescriptor.GetValue(oFirstProduct) Is Nothing Then
                                            FinalFindValue = ProductFieldDescriptor.GetValue(oFirstProduct).ToString
                                        Else
                                            ' A non-image field without a value yields an empty
                                            ' string; only the image branch can leave the value as
                                            ' Nothing.
                                            FinalFindValue = String.Empty
                                        End If
                                End Select
                            Else
                                ' If descriptor is Nothing, then an invalid field was specified, so return an empty value
                                FinalFindValue = Gallanex.Common.DocEngine.MergeDocuments.EmptyReturnString
                            End If
                        Catch ex As Exception
                            ' A failure while reading a custom field puts the exception message in
                            ' place of the value, so the text shows up in the document instead of
                            ' stopping the merge.
                            FinalFindValue = ex.Message
                        End Try

                End Select

            End If


            If FindValue = String.Empty Then
                ' The placeholder defaults to "OPP_LI:" followed by PropertyName exactly as
                ' passed, for example "OPP_LI:Quantity".
                oWord.Selection.Find.Text = "OPP_LI:" & PropertyName
            Else
                oWord.Selection.Find.Text = FindValue
            End If
            ' The search is case-insensitive and forward, without format, whole-word, wildcard,
            ' sounds-like or word-form matching, so the placeholder is matched as literal text.
            oWord.Selection.Find.MatchCase = False
            oWord.Selection.Find.Forward = True
            oWord.Selection.Find.Wrap = 1
            oWord.Selection.Find.Format = False
            oWord.Selection.Find.MatchCase = False
            oWord.Selection.Find.MatchWholeWord = False
            oWord.Selection.Find.MatchWildcards = False
            oWord.Selection.Find.MatchSoundsLike = False
            oWord.Selection.Find.MatchAllWordForms = False
            Dim ColItem As Object = Nothing



            'execute find
            If oWord.Selection.Find.Execute = True Then

                ' Information(16) is used as the column argument and Information(13) as the
                ' starting row in Cell(oFieldRow + zRow, oRow). Both are read once, so every
                ' product lands in the same column, below the placeholder's row.
                Dim oRow As Integer = oWord.Selection.Information(16)
                Dim oFieldRow As Integer = oWord.Selection.Information(13)
                ' zRow counts products already written, so product n (0-based) goes to row
                ' oFieldRow + n. A placeholder in row 2 puts the third product (zRow = 2) in row
                ' 4.
                Dim zRow As Integer = 0
                ' Each product, including the first, is visited in the list's order, so a sort
                ' applied above decides the row order.
                For Each oProduct As Act.Framework.Opportunities.OpportunityProduct In colProducts
                    ' Look to see if parameter 'AutoExpandWordTable' is true.
                    If AutoExpandWordTable = True Then
                        ' If this is not the first iteration then add a row to the table.
                        If zRow <> 0 Then
                            ' Each product after the first adds one row below the current
                            ' selection. Without AutoExpandWordTable, the table must already have
                            ' enough rows below the placeholder, or the Cell call fails and the
                            ' exception is rethrown.
                            oWord. _
                            Selection.InsertRowsBelow()

                        End If

                    End If
                    ' The same property mapping as for the first product is applied to each
                    ' product in turn, writing the result to ColItem.
                    Select Case PropertyName.ToUpper
                        Case "ItemNumber".ToUpper
                            ColItem = CallByName(oProduct, "ItemNumber", CallType.Get)
                        Case "Name".ToUpper
                            ColItem = CallByName(oProduct, "Name", CallType.Get)
                        Case "Position".ToUpper
                            ' Positions written here are zRow, the count of products already
                            ' processed, plus one.
                            ColItem = (zRow + 1).ToString
                        ' The cost is read again for each row, using the same "Cost.FormatString"
                        ' preference and the same "c" default.
                        Case "Cost".ToUpper, "PRODUCT_SERVICE.UNITCOST"
                            'Put in default Line Item fields information
                            ColItem = CDec(CallByName(oProduct, "Cost", CallType.Get)).ToString("c")
                            Try

                                'CR9501 Added the below code for adding the Cost column to the Opportunity Line Items in the Merge Opportunities functionality.
                                Dim CostFormat As String

                                CostFormat = Preferences.GetValue("Cost.FormatString")

                                If CostFormat = String.Empty Then
                                    Preferences.SetValue("Cost.FormatString", "c")
                                    CostFormat = "c"
                                End If
                                Dim cost As Decimal = CDec(CallByName(oProduct, "Cost", CallType.Get))
                                ColItem = cost.ToString(CostFormat)
                            Catch ex As Exception
                                ColItem = CallByName(oProduct, "Cost", CallType.Get)
                            End Try
                        Case "Discount".ToUpper, "PRODUCT_SERVICE.UNITDISCOUNT"
                            'Put in default Line Item fields information
                            ColItem = CDec(CallByName(oProduct, "Discount", CallType.Get)).ToString("p")
                            Try

                                Dim DiscountFormat As String

                                DiscountFormat = Preferences.GetValue("Discount.FormatString")
                                If DiscountFormat = String.Empty Then
                                    Preferences.SetValue("Discount.FormatString", "p")
                                    DiscountFormat = "p"
                                End If


                                If DiscountFormat = "p" Then
                                    ' As for the first product, the "p" format divides the
                                    ' discount by 100, so 15 is shown as 15 percent.
                                    Dim discount As Decimal = CDec(oProduct.Discount / 100)
                                    ColItem = discount.ToString("p")
                                ElseIf DiscountFormat <> "p" Then
                                    Dim discount As Decimal = CDec(CallByName(oProduct, "Discount", CallType.Get))
                                    ColItem = discount.ToString(DiscountFormat)
                                Else


                                End If


                            Catch ex As Exception
                                ' Here a failed discount format falls back to the raw Discount
                                ' value read through CallByName.
                                ColItem = CallByName(oProduct, "Discount", CallType.Get)
                            End Try
                        Case "AdjPrice".ToUpper, "PRODUCT_SERVICE.DISCOUNTPRICE"
                            'Put in default Line Item fields information
                            ColItem = CDec(CallByName(oProduct, "DiscountPrice", CallType.Get)).ToString("c")
                            Try

                                Dim DiscountPriceFormat As String

                                DiscountPriceFormat = Preferences.GetValue("AdjPrice.FormatString")
                                If DiscountPriceFormat = String.Empty Then
                                    Preferences.SetValue("AdjPrice.FormatString", "c")
                                    DiscountPriceFormat = "c"
                                End If

                                Dim namePrice As Decimal = CDec(CallByName(oProduct, "DiscountPrice", CallType.Get))
                                ' The AdjPrice column uses the DiscountPrice property with the
                                ' "AdjPrice.FormatString" preference.
                                ColItem = namePrice.ToString(DiscountPriceFormat)
                            Catch ex As Exception
                                ColItem = CallByName(oProduct, "DiscountPrice", CallType.Get)
                            End Try
                        Case "Price".ToUpper, "PRODUCT_SERVICE.UNITPRICE"
                            'Put in default Line Item fields information
                            ColItem = CDec(CallByName(oProduct, "Price", CallType.Get)).ToString("c")
                            Try

                                Dim PriceFormat As String

                                PriceFormat = Preferences.GetValue("Price.FormatString")
                                If PriceFormat = String.Empty Then
                                    Preferences.SetValue("Price.FormatString", "c")
                                    PriceFormat = "c"
                                End If

                                Dim namePrice As Decimal = CDec(CallByName(oProduct, "Price", CallType.Get))
                                ' Price rows use the "Price.FormatString" preference, whose
                                ' default "c" was possibly already stored while formatting the
                                ' first product.
                                ColItem = namePrice.ToString(PriceFormat)
                            Catch ex As Exception
                                ColItem = CallByName(oProduct, "Price", CallType.Get)
                            End Try
                        Case "Quantity".ToUpper, "PRODUCT_SERVICE.QUANTITY"
                            'Put in default Line Item fields information
                            ColItem = CDec(CallByName(oProduct, "Quantity", CallType.Get)).ToString("N2")
                            Try

                                Dim QuantityFormat As String

                                QuantityFormat = Preferences.GetValue("Quantity.FormatString")
                                If QuantityFormat = String.Empty Then
                                    Preferences.SetValue("Quantity.FormatString", "N2")
                                    QuantityFormat = "N2"
                                End If
                                Dim quantity As Decimal = CDec(CallByName(oProduct, "Quantity", CallType.Get))
                                ' Quantity rows use "Quantity.FormatString", which defaults to
                                ' "N2".
                                ColItem = quantity.ToString(QuantityFormat)
                            Catch ex As Exception
                                ColItem = CallByName(oProduct, "Quantity", CallType.Get)
                            End Try
                        Case "Total".ToUpper, "PRODUCT_SERVICE.EXTENDEDAMT"
                            'Put in default Line Item fields information
                            ColItem = CDec(CallByName(oProduct, "Total", CallType.Get)).ToString("c")
                            Try

                                Dim CostFormat As String

                                CostFormat = Preferences.GetValue("Total.FormatString")

                                If CostFormat = String.Empty Then
                                    Preferences.SetValue("Total.FormatString", "c")
                                    CostFormat = "c"
                                End If
                                Dim cost As Decimal = CDec(CallByName(oProduct, "Total", CallType.Get))
                                ' Total rows use "Total.FormatString", which defaults to "c".
                                ColItem = cost.ToString(CostFormat)
                            Catch ex As Exception
                                ColItem = CallByName(oProduct, "Total", CallType.Get)
                            End Try

                        ' The same custom-field lookup as above runs again for every product,
                        ' including the name retry after the first dot.
                        Case Else
                            Try
                                ' Get the field descriptor for the opportunity product specified by the PropertyName value
                                Dim ProductFieldDescriptor As Act.Framework.MutableEntities.MutableEntityFieldDescriptor = Opportunities.GetProductFieldDescriptorByColumnName(HostFramework, PropertyName.ToUpper)
                                If ProductFieldDescriptor Is Nothing Then
                                    ' If null then the value might be specified using a table name, we look for the column name in such cases
                                    ProductFieldDescriptor = Opportunities.GetProductFieldDescriptorByColumnName(HostFramework, PropertyName.Substring(PropertyName.IndexOf(".") + 1))
                                End If
                                ' If descriptor found use it to get the value
                                If Not ProductFieldDescriptor Is Nothing Then
                                    Select Case ProductFieldDescriptor.ACTFieldType
                                        Case CDA.BooleanField, CDA.ManyToOneCombo, CDA.MultiSelectCombo, CDA.DateField
                                            ColItem = String.Format("{0:d}", ProductFieldDescriptor.GetValue(oProduct))
                                        Case CDA.TimeField
                                            ColItem = String.Format("{0:t}", ProductFieldDescriptor.GetValue(oProduct))
                                        Case CDA.IntegerField
                                            ColItem = String.Format("{0:n0}", ProductFieldDescriptor.GetValue(oProduct))
                                        Case CDA.FloatField
                                            ColItem = String.Format("{0:c}", ProductFieldDescriptor.GetValue(oProduct))
                                        Case CDA.StringField
                                            ' The RichTextBox used for RTF conversion is disposed
                                            ' at the end of each row's conversion.
                                            Using RtfBox As New RichTextBox
                                                ColItem = Gallanex.Common.Classes.RTF.ConvertRTFtoTXT(CStr(ProductFieldDescriptor.GetValue(oProduct)), RtfBox)
                                            End Using
                                        Case CDA.ImageField
                                            If Not ProductFieldDescriptor.GetValue(oProduct) Is Nothing Then
                                                ColItem = ProductFieldDescriptor.GetValue(oProduct)
                                            Else
                                                ColItem = Nothing
                                            End If
                                        Case Else
                                            If Not ProductFieldDescriptor.GetValue(oProduct) Is Nothing Then
                                                ColItem = ProductFieldDescriptor.GetValue(oProduct).ToString
                                            Else
                                                ColItem = String.Empty
                                            End If
                                    End Select
                                Else
                                    ' If descriptor is Nothing, then an invalid field was specified, so return an empty value
                                    ColItem = Gallanex.Common.DocEngine.MergeDocuments.EmptyReturnString
                                End If
                            Catch ex As Exception
                                ' The error message becomes that row's cell text.
                                ColItem = ex.Message
                            End Try

                    End Select


                    If True Then

                        ' Rows after the first get every value written straight into their cell.
                        ' In the first row only bitmaps are placed, and the text for that row is
                        ' left to the returned FinalFindValue.
                        If zRow <> 0 Then
                            'If the column contains a bitmap,
                            Select Case If(ColItem Is Nothing, String.Empty, ColItem.GetType.FullName)
                                ' A bitmap is recognised only by the exact type name
                                ' "System.Drawing.Bitmap". Other Image types and Nothing (mapped
                                ' to an empty key) take the text branch.
                                Case "System.Drawing.Bitmap"
                                    ' For bitmaps only

                                    'If the item is a bitmap, select the table cell.
                                    oWord. _
                                    Selection.Tables(1).Cell(oFieldRow + zRow, oRow).Range.Select()

                                    'Put the contents of the bitmap to the Clipboard.
                                    System.Windows.Forms.Clipboard.SetImage(CType(ColItem, Image))

                                    'paste the image into the table cell.
                                    oWord. _
                                    Selection.Paste()
                                Case Else
                                    ' The late-bound Word Range.Text assignment overwrites the
                                    ' cell's contents with the row's value.
                                    oWord. _
                                    Selection.Tables(1).Cell(oFieldRow + zRow, oRow).Range. _
                                    Text = ColItem

                            End Select
                        Else
                            ' On the first row the placeholder cell keeps its text unless the
                            ' value is a bitmap; a bitmap is pasted into that cell.
                            Select Case If(ColItem Is Nothing, String.Empty, ColItem.GetType.FullName)
                                Case "System.Drawing.Bitmap"
                                    ' For bitmaps only

                                    'If the item is a bitmap, select the table cell.
                                    oWord. _
                                    Selection.Tables(1).Cell(oFieldRow + zRow, oRow).Range.Select()

                                    'Put the contents of the bitmap to the Clipboard.
                                    System.Windows.Forms.Clipboard.SetImage(CType(ColItem, Image))

                                    'paste the image into the table cell.
                                    oWord. _
                                    Selection.Paste()
                                Case Else

                            End Select
                        End If
                    Else

                        ' If the zRow variable is not equal to zero, then
                        If zRow <> 0 Then
                            If zRow = 1 Then
                                ' Move the curser to the left from where the table starts.
                                oWord. _
                            Selection.MoveLeft(Unit:=1, Count:=1)
                                oWord. _
                                Selection.MoveRight(Unit:=1, Count:=1)
                            End If
                            oWord. _
                            Selection.MoveDown(Unit:=5, Count:=1)

                            Select Case ColItem.GetType.FullName
                                Case "System.Drawing.Bitmap"
                                    ' For bitmaps only

                                    'If the item is a bitmap, select the table cell.
                                    oWord. _
                                Selection.Select()

                                    'Put the contents of the bitmap to the Clipboard.
                                    System.Windows.Forms.Clipboard.SetImage(CType(ColItem, Image))

                                    'paste the image into the document.
                                    oWord. _
                                    Selection.Paste()
                                Case Else
                                    oWord. _
                                    Selection.TypeText(Text:=ColItem)

                            End Select

                        End If
                    End If
                    ' zRow advances after every product, so both the row offset and the Position
                    ' value move by one per product.
                    zRow = zRow + 1
                    ' Increment the counter variable.


                Next oProduct
            End If

            ' Only an image field with no value, or a text value returned as Nothing, reaches this
            ' replacement; the empty-list "" passes through unchanged.
            If FinalFindValue Is Nothing Then FinalFindValue = EmptyReturnString
            ' The returned value is the first product's formatted value, independent of whether
            ' the placeholder was found in the document.
            Return FinalFindValue
        Catch ex As Exception
            ' Exceptions from any step, including a missing table row or a failed Word call, are
            ' passed on to the caller.
            Throw ex
        End Try


    End Function


#End Region '  Word


#End Region '  Private methods and functions 

End Class
