' Resolves one product-related merge field name against the current opportunity's product lines
' and returns the text to merge. Products are fetched once, sorted ascending by the field whose
' display name matches the "Product.SortOrderField" preference when one matches. The returned
' value always comes from the first product in that order, and the built-in monetary, discount and
' quantity fields use format strings kept in Preferences. Any other name is resolved through a
' product field descriptor and formatted by its field type. The method then walks every product
' and computes a value for each in the same way. A Nothing result becomes EmptyReturnString, while
' an empty product list yields "".
Imports System.Reflection
Imports System.Windows.Forms
Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.Framework.Opportunities
Imports Act.Shared
Imports Act.Shared.Collections
Imports Act.Framework.Research.Set1
Imports Act.Framework.Companies
Imports Act.Framework.Documents.DocumentManagement
Imports Act.Framework.Database
Imports Act.Framework.Tasks
Imports Act.Framework.Projects
Imports Act.Framework.Users
Imports Act.Framework.CustomEntities
Imports Act.Shared.CultureInfoExtensions
Imports Act.Framework.Documents
Imports Gallanex.Common.UI
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Reporting
Imports System.Data
Imports Act.Framework.MutableEntities
Imports Gallanex.Common.Views
Imports System.Globalization.CultureInfo
Imports System.Runtime.InteropServices
Imports Gallanex.Common.Utilities
Imports Act.Framework.TermsConditions


Partial Public Class MergeDocuments

    ''' <summary>
    ''' PropertyName is matched case-insensitively because it is upper-cased before every
    ''' comparison. Preferences is read for the sort field and the format strings, and it is written
    ''' back when a format string is empty. Exceptions raised outside the per-field Try blocks, such
    ''' as a null PropertyName, reach the outer Catch and are rethrown to the caller.
    ''' </summary>
    Private Function MergeWordVariableOpportunityLineItemsObjectMutable(ByVal PropertyName As String, Preferences As PreferencesDataSet) As Object
        Try


            Dim c(0) As Object
            c(0) = Nothing
            Dim olis As Object = Nothing

            Dim SortField As Act.Framework.MutableEntities.MutableEntityFieldDescriptor = Nothing
            ' Each product field descriptor is checked against the sort preference. Descriptors
            ' with a null DisplayName are skipped, and the first descriptor whose display name
            ' equals the preference wins.
            Dim it = HostFramework.Products.OpportunityProductManager.GetMutableEntityFieldDescriptors

            For Each fd As MutableEntityFieldDescriptor In it
                If fd.DisplayName IsNot Nothing Then
                    If fd.DisplayName = Preferences.GetValue("Product.SortOrderField") Then
                        SortField = fd
                        Exit For
                    End If
                End If
            Next
            ' With no matching descriptor, the products are fetched with no sort criteria. They
            ' then come back in whatever order GetProducts gives.
            If SortField IsNot Nothing Then
                Dim SortCriteria(0) As Act.Shared.Collections.SortCriteria
                Dim sortCriterion As New Act.Shared.Collections.SortCriteria(SortField, System.ComponentModel.ListSortDirection.Ascending)
                ' Builds a single ascending criterion on the chosen field. GetProducts receives
                ' this as an array.
                SortCriteria = {New Act.Shared.Collections.SortCriteria(SortField, System.ComponentModel.ListSortDirection.Ascending)}

                olis = CurrentOpportunity.GetProducts(SortCriteria)
                If System.Reflection.Assembly.GetEntryAssembly.GetName.Version < New Version(12, 0, 0, 0) Then
                    ' This is a late-bound call on an Object, so it is resolved at run time
                    ' against the list's actual type.
                    olis.sort(SortCriteria)
                End If
            Else
                olis = CurrentOpportunity.GetProducts(Nothing)
            End If
            Dim returnvalue As Object = Nothing

            ' An empty product list returns an empty string. That string is not Nothing, so the
            ' EmptyReturnString substitution at the end does not replace it.
            If olis.Count = 0 Then
                returnvalue = ""
            Else
                ' Only the first product in the sorted order feeds the returned value.
                Dim IthItem As Act.Framework.Opportunities.OpportunityProduct = olis(0)

                ' Each Case label is upper-cased too, so "itemnumber", "ItemNumber" and
                ' "ITEMNUMBER" all match. The long aliases such as "PRODUCT_SERVICE.UNITCOST" are
                ' already upper case, so they also match in any casing.
                Select Case PropertyName.ToUpper
                    Case "ItemNumber".ToUpper
                        returnvalue = IthItem.ItemNumber
                    Case "Name".ToUpper
                        returnvalue = IthItem.Name
                    Case "Position".ToUpper
                        ' For the first product the position is always the literal "1", whatever
                        ' the product's data.
                        returnvalue = "1"
                    Case "Cost".ToUpper, "PRODUCT_SERVICE.UNITCOST"
                        ' The Try block below replaces this value. If the preference lookup or
                        ' formatting throws, the Catch stores the raw Cost value instead of a
                        ' string.
                        returnvalue = IthItem.Cost.ToString("c")

                        Try
                            Dim PerferenceFormat As String
                            PerferenceFormat = Preferences.GetValue("Cost.FormatString")
                            ' An empty preference is filled with the default and written back to
                            ' Preferences, so later lookups find "c" stored. Under en-US, a cost
                            ' of 12.5 then renders as "$12.50".
                            If PerferenceFormat = String.Empty Then
                                Preferences.SetValue("Cost.FormatString", "c")
                                PerferenceFormat = "c"


                            End If


                            returnvalue = IthItem.Cost.ToString(PerferenceFormat)

                        Catch ex As Exception
                            ' A format string that .NET rejects raises a FormatException. That
                            ' lands here, and the unformatted numeric value is returned instead.
                            returnvalue = IthItem.Cost

                        End Try

                    Case "Discount".ToUpper, "PRODUCT_SERVICE.UNITDISCOUNT"

                        returnvalue = IthItem.Discount.ToString("p")
                        Try
                            Dim PerferenceFormat As String
                            PerferenceFormat = Preferences.GetValue("Discount.FormatString")
                            If PerferenceFormat = String.Empty Then
                                Preferences.SetValue("Discount.FormatString", "p")
                                PerferenceFormat = "p"
                            End If


                            ' The "p" format multiplies by 100, so the stored discount is
                            ' divided by 100 first. A stored 15 becomes 0.15 and prints as
                            ' 15.00% under en-US. With "P" the value is formatted as stored,
                            ' and any other format string is applied to the value as stored.
                            If (PerferenceFormat = "p") Then
                                returnvalue = (IthItem.Discount / 100).ToString("p")

                            ElseIf (PerferenceFormat = "P") Then
                                returnvalue = IthItem.Discount.ToString(PerferenceFormat)
                            Else
                                returnvalue = IthItem.Discount.ToString(PerferenceFormat)
                            End If

                        Catch ex As Exception
                            ' On failure the discount falls back to its plain ToString form. A
                            ' stored 15 would give "15".
                            returnvalue = IthItem.Discount.ToString()

                        End Try

                    ' "AdjPrice" maps to the product's DiscountPrice. It uses its own
                    ' "AdjPrice.FormatString" preference, which defaults to currency.
                    Case "AdjPrice".ToUpper, "PRODUCT_SERVICE.DISCOUNTPRICE"
                        returnvalue = IthItem.DiscountPrice.ToString("c")
                        Try
                            Dim PerferenceFormat As String
                            PerferenceFormat = Preferences.GetValue("AdjPrice.FormatString")
                            If PerferenceFormat = String.Empty Then
                                Preferences.SetValue("AdjPrice.FormatString", "c")
                                PerferenceFormat = "c"
                            End If


                            returnvalue = IthItem.DiscountPrice.ToString(PerferenceFormat)
                        Catch ex As Exception
                            ' As with Cost, a failed format returns the raw DiscountPrice value
                            ' rather than a string.
                            returnvalue = IthItem.DiscountPrice

                        End Try

                    ' Price uses the "Price.FormatString" preference, which defaults to "c". An
                    ' invalid format falls back to the raw value in the Catch.
                    Case "Price".ToUpper, "PRODUCT_SERVICE.UNITPRICE"
                        returnvalue = IthItem.Price.ToString("c")
                        Try
                            Dim PerferenceFormat As String
                            PerferenceFormat = Preferences.GetValue("Price.FormatString")
                            If PerferenceFormat = String.Empty Then
                                Preferences.SetValue("Price.FormatString", "c")
                                PerferenceFormat = "c"
                            End If


                            returnvalue = IthItem.Price.ToString(PerferenceFormat)
                        Catch ex As Exception
                            returnvalue = IthItem.Price

                        End Try
                    ' Quantity defaults to "N2", so a quantity of 3 renders as "3.00" under en-US.
                    ' A stored preference such as "N0" would give "3".
                    Case "Quantity".ToUpper, "PRODUCT_SERVICE.QUANTITY"
                        returnvalue = IthItem.Quantity.ToString("N2")
                        Try
                            Dim PerferenceFormat As String
                            PerferenceFormat = Preferences.GetValue("Quantity.FormatString")
                            If PerferenceFormat = String.Empty Then
                                Preferences.SetValue("Quantity.FormatString", "N2")
                                PerferenceFormat = "N2"
                            End If


                            returnvalue = IthItem.Quantity.ToString(PerferenceFormat)
                        Catch ex As Exception
                            returnvalue = IthItem.Quantity

                        End Try

                    ' Total is read from the product's Total property and formatted like Cost,
                    ' under the "Total.FormatString" preference.
                    Case "Total".ToUpper, "PRODUCT_SERVICE.EXTENDEDAMT"
                        returnvalue = IthItem.Total.ToString("c")

                        Try
                            Dim PerferenceFormat As String
                            PerferenceFormat = Preferences.GetValue("Total.FormatString")
                            If PerferenceFormat = String.Empty Then
                                Preferences.SetValue("Total.FormatString", "c")
                                PerferenceFormat = "c"


                            End If


                            returnvalue = IthItem.Total.ToString(PerferenceFormat)

                        Catch ex As Exception
                            returnvalue = IthItem.Total



                        End Try

                    ' Names that match no built-in field are looked up as product field
                    ' descriptors. Any exception in this branch turns the exception's message into
                    ' the merged text.
                    Case Else
                        Try
                            Dim FieldDescriptor As Act.Framework.MutableEntities.MutableEntityFieldDescriptor

                            ' The first lookup uses the whole upper-cased name.
                            FieldDescriptor = Gallanex.Common.Classes.Opportunities.GetProductFieldDescriptorByColumnName(HostFramework, PropertyName.ToUpper)
                            ' The fallback lookup uses the text after the first dot, without
                            ' upper-casing it. "PRODUCT_SERVICE.Custom1" retries with "Custom1". A
                            ' name with no dot gets IndexOf = -1, so Substring(0) retries with the
                            ' whole name in its original case.
                            If FieldDescriptor Is Nothing Then FieldDescriptor = Gallanex.Common.Classes.Opportunities.GetProductFieldDescriptorByColumnName(HostFramework, PropertyName.Substring(PropertyName.IndexOf(".") + 1))

                            If FieldDescriptor IsNot Nothing Then


                                ' The descriptor's field type decides how the raw value is turned
                                ' into text. String.Format renders a Nothing value as an empty
                                ' string in the formatted cases.
                                Select Case FieldDescriptor.ACTFieldType

                                    Case 10, 12, 13 ' enumdate, enumwhen, enumbirtday


                                        ' "{0:d}" gives the short date pattern of the current
                                        ' culture. Under en-US that is, for example, "3/14/2021".
                                        returnvalue = String.Format("{0:d}", FieldDescriptor.GetValue(IthItem))


                                    Case 11 ' enumtime


                                        ' "{0:t}" gives the short time pattern of the current
                                        ' culture. Under en-US that is, for example, "2:30 PM".
                                        returnvalue = String.Format("{0:t}", FieldDescriptor.GetValue(IthItem))

                                    Case 7


                                        ' "{0:n0}" adds group separators and no decimals. Under
                                        ' en-US, 1234.4 renders as "1,234".
                                        returnvalue = String.Format("{0:n0}", FieldDescriptor.GetValue(IthItem))

                                    Case 8


                                        ' "{0:c}" applies the current culture's currency format,
                                        ' so 1234.4 renders as "$1,234.40" under en-US.
                                        returnvalue = String.Format("{0:c}", FieldDescriptor.GetValue(IthItem))

                                    Case 5 ' enumTextArray


                                        ' The stored value must be a String. Any other type makes
                                        ' CType throw, and the Catch then returns the exception's
                                        ' message.
                                        returnvalue = RTF.ConvertRTFtoTXT(CType(FieldDescriptor.GetValue(IthItem), String), New System.Windows.Forms.RichTextBox())

                                        'These conditions, I believe are specific to ACT wth its imbedded webbrowser. may need to do an inner html call.

                                        If returnvalue.ToUpper.StartsWith("{\RTF1") Then
                                            ' If the text after one conversion still starts with
                                            ' an RTF header, it is converted a second time.
                                            returnvalue = RTF.ConvertRTFtoTXT(CType(returnvalue, String), New System.Windows.Forms.RichTextBox())
                                        ElseIf returnvalue.ToUpper.StartsWith("<SPAN ") Then
                                            ' Text that starts with one of the listed HTML opening
                                            ' tags is converted from HTML to plain text instead.
                                            ' Each tag is checked after upper-casing.
                                            returnvalue = RTF.ConvertHtmlToPlainText(CType(returnvalue, String))
                                        ElseIf returnvalue.ToUpper.StartsWith("<!DOCTYPE ") Then
                                            returnvalue = RTF.ConvertHtmlToPlainText(CType(returnvalue, String))
                                        ElseIf returnvalue.ToUpper.StartsWith("<P ") Then
                                            returnvalue = RTF.ConvertHtmlToPlainText(CType(returnvalue, String))
                                        ElseIf returnvalue.ToUpper.StartsWith("<A ") Then
                                            returnvalue = RTF.ConvertHtmlToPlainText(CType(returnvalue, String))

                                        End If

                                    Case 14

                                        ' For this field type the raw value is returned
                                        ' unconverted, not as a string. A Nothing here is later
                                        ' replaced by EmptyReturnString.
                                        If FieldDescriptor.GetValue(IthItem) IsNot Nothing Then
                                            returnvalue = FieldDescriptor.GetValue(IthItem)
                                        Else
                                            returnvalue = Nothing
                                        End If
                                    Case Else
                                        'this is our default case Im sure there are better handleing candidates but this is fine for now.
                                        If FieldDescriptor.GetValue(IthItem) IsNot Nothing Then

                                            ' Every other field type is rendered with its value's
                                            ' ToString. A null value becomes an empty string here,
                                            ' not EmptyReturnString.
                                            returnvalue = FieldDescriptor.GetValue(IthItem).ToString
                                        Else
                                            returnvalue = String.Empty
                                        End If


                                End Select


                            Else
                                ' A name that resolves to no descriptor under either lookup yields
                                ' EmptyReturnString.
                                returnvalue = EmptyReturnString
                            End If
                        Catch ex As Exception
                            ' Failures while resolving or formatting a custom field are not
                            ' raised. Their message becomes the merged value.
                            returnvalue = ex.Message
                        End Try

                End Select

            End If


            ' The counter is zero-based and goes up by one after each product, in the same order
            ' the products were sorted.
            Dim numberItr As Integer = 0

            Dim replaceValue As Object = Nothing
            ' Every product is visited in list order. Each gets a value built under the same rules
            ' as the first-product branch above, stored in replaceValue.
            For Each selectedOli As Act.Framework.Opportunities.OpportunityProduct In olis

                Select Case PropertyName.ToUpper
                    Case "ItemNumber".ToUpper
                        replaceValue = selectedOli.ItemNumber
                    Case "Name".ToUpper
                        replaceValue = selectedOli.Name
                    Case "Position".ToUpper
                        ' Inside the loop, position comes from the counter. The first product
                        ' visited gives "0" and the second gives "1".
                        replaceValue = numberItr.ToString
                    Case "Cost".ToUpper, "PRODUCT_SERVICE.UNITCOST"
                        replaceValue = selectedOli.Cost.ToString("c")
                        Try
                            Dim PerferenceFormat As String
                            PerferenceFormat = Preferences.GetValue("Cost.FormatString")
                            If PerferenceFormat = String.Empty Then
                                ' Preferences emptied since the first branch are written back with
                                ' their defaults here as well.
                                Preferences.SetValue("Cost.FormatString", "c")
                                PerferenceFormat = "c"
                            End If
                            replaceValue = selectedOli.Cost.ToString(PerferenceFormat)

                        Catch ex As Exception
                            replaceValue = selectedOli.Cost

                        End Try
                    Case "Discount".ToUpper, "PRODUCT_SERVICE.UNITDISCOUNT"
                        replaceValue = selectedOli.Discount.ToString("p")
                        Try
                            Dim PerferenceFormat As String
                            PerferenceFormat = Preferences.GetValue("Discount.FormatString")
                            If PerferenceFormat = String.Empty Then
                                Preferences.SetValue("Discount.FormatString", "p")
                                PerferenceFormat = "p"
                            End If


                            ' The lowercase "p" path divides by 100 before formatting, as in the
                            ' first-product branch. A discount of 15 prints as "15.00%" under
                            ' en-US.
                            If (PerferenceFormat = "p") Then
                                replaceValue = (selectedOli.Discount / 100).ToString("p")

                            ElseIf (PerferenceFormat = "P") Then
                                replaceValue = selectedOli.Discount.ToString(PerferenceFormat)
                            Else
                                replaceValue = selectedOli.Discount.ToString(PerferenceFormat)
                            End If

                        Catch ex As Exception
                            ' Unlike the first-product branch, a failed discount format here keeps
                            ' the raw Discount value, not its ToString text.
                            replaceValue = selectedOli.Discount

                        End Try
                    Case "AdjPrice".ToUpper, "PRODUCT_SERVICE.DISCOUNTPRICE"
                        replaceValue = selectedOli.DiscountPrice.ToString("c")
                        Try
                            Dim PerferenceFormat As String
                            PerferenceFormat = Preferences.GetValue("AdjPrice.FormatString")
                            If PerferenceFormat = String.Empty Then
                                Preferences.SetValue("AdjPrice.FormatString", "c")
                                PerferenceFormat = "c"
                            End If


                            ' This mirrors the DiscountPrice handling above. The raw value is kept
                            ' when the preferred format is rejected.
                            replaceValue = selectedOli.DiscountPrice.ToString(PerferenceFormat)
                        Catch ex As Exception
                            replaceValue = selectedOli.DiscountPrice

                        End Try
                    Case "Price".ToUpper, "PRODUCT_SERVICE.UNITPRICE"
                        replaceValue = selectedOli.Price.ToString("c")
                        Try
                            Dim PerferenceFormat As String
                            PerferenceFormat = Preferences.GetValue("Price.FormatString")
                            If PerferenceFormat = String.Empty Then
                                Preferences.SetValue("Price.FormatString", "c")
                                PerferenceFormat = "c"
                            End If


                            ' This mirrors the Price handling above, applied to the current
                            ' product.
                            replaceValue = selectedOli.Price.ToString(PerferenceFormat)
                        Catch ex As Exception
                            replaceValue = selectedOli.Price

                        End Try
                    Case "Quantity".ToUpper, "PRODUCT_SERVICE.QUANTITY"
                        replaceValue = selectedOli.Quantity.ToString("N2")
                        Try
                            Dim PerferenceFormat As String
                            PerferenceFormat = Preferences.GetValue("Quantity.FormatString")
                            If PerferenceFormat = String.Empty Then
                                Preferences.SetValue("Quantity.FormatString", "N2")
                                PerferenceFormat = "N2"
                            End If


                            ' This mirrors the Quantity handling above. The "N2" default is
                            ' written back if the preference is empty.
                            replaceValue = selectedOli.Quantity.ToString(PerferenceFormat)
                        Catch ex As Exception
                            replaceValue = selectedOli.Quantity

                        End Try
                    Case "Total".ToUpper, "PRODUCT_SERVICE.EXTENDEDAMT"
                        replaceValue = selectedOli.Total.ToString("c")
                        Try
                            Dim PerferenceFormat As String
                            PerferenceFormat = Preferences.GetValue("Total.FormatString")
                            If PerferenceFormat = String.Empty Then
                                Preferences.SetValue("Total.FormatString", "c")
                                PerferenceFormat = "c"
                            End If


                            ' This mirrors the Total handling above, applied to the current
                            ' product.
                            replaceValue = selectedOli.Total.ToString(PerferenceFormat)
                        Catch ex As Exception
                            replaceValue = selectedOli.Total

                        End Try


                    Case Else
                        Try
                            Dim FieldDescriptor As Act.Framework.MutableEntities.MutableEntityFieldDescriptor

                            ' The descriptor is looked up again for each product, using the same
                            ' two-step name resolution as the first-product branch.
                            FieldDescriptor = Gallanex.Common.Classes.Opportunities.GetProductFieldDescriptorByColumnName(HostFramework, PropertyName.ToUpper)
                            If FieldDescriptor Is Nothing Then FieldDescriptor = Gallanex.Common.Classes.Opportunities.GetProductFieldDescriptorByColumnName(HostFramework, PropertyName.Substring(PropertyName.IndexOf(".") + 1))

                            If FieldDescriptor IsNot Nothing Then


                                Select Case FieldDescriptor.ACTFieldType

                                    Case 10, 12, 13 ' enumdate, enumwhen, enumbirtday


                                        ' The date, time, number and currency cases format the
                                        ' current product's value exactly as above.
                                        replaceValue = String.Format("{0:d}", FieldDescriptor.GetValue(selectedOli))


                                    Case 11 ' enumtime


                                        replaceValue = String.Format("{0:t}", FieldDescriptor.GetValue(selectedOli))

                                    Case 7


                                        replaceValue = String.Format("{0:n0}", FieldDescriptor.GetValue(selectedOli))

                                    Case 8


                                        replaceValue = String.Format("{0:c}", FieldDescriptor.GetValue(selectedOli))

                                    Case 5 ' enumTextArray


                                        ' The RTF-to-text conversion uses a fresh RichTextBox for
                                        ' each product.
                                        replaceValue = RTF.ConvertRTFtoTXT(CType(FieldDescriptor.GetValue(selectedOli), String), New System.Windows.Forms.RichTextBox())

                                        'These conditions, I believe are specific to ACT wth its imbedded webbrowser. may need to do an inner html call.

                                        If replaceValue.ToUpper.StartsWith("{\RTF1") Then
                                            ' The same re-conversion applies here. A second RTF
                                            ' pass is made, or an HTML-to-text pass chosen by the
                                            ' text's leading tag.
                                            replaceValue = RTF.ConvertRTFtoTXT(CType(replaceValue, String), New System.Windows.Forms.RichTextBox())
                                        ElseIf replaceValue.ToUpper.StartsWith("<SPAN ") Then
                                            replaceValue = RTF.ConvertHtmlToPlainText(CType(replaceValue, String))
                                        ElseIf replaceValue.ToUpper.StartsWith("<!DOCTYPE ") Then
                                            replaceValue = RTF.ConvertHtmlToPlainText(CType(replaceValue, String))
                                        ElseIf replaceValue.ToUpper.StartsWith("<P ") Then
                                            replaceValue = RTF.ConvertHtmlToPlainText(CType(replaceValue, String))
                                        ElseIf returnvalue.ToUpper.StartsWith("<A ") Then
                                            replaceValue = RTF.ConvertHtmlToPlainText(CType(replaceValue, String))

                                        End If

                                    Case 14

                                        If FieldDescriptor.GetValue(selectedOli) IsNot Nothing Then
                                            ' The raw value of the current product is kept as is
                                            ' for this field type.
                                            replaceValue = FieldDescriptor.GetValue(selectedOli)
                                        Else
                                            replaceValue = Nothing
                                        End If
                                    Case Else
                                        'this is our default case Im sure there are better handleing candidates but this is fine for now.
                                        If FieldDescriptor.GetValue(selectedOli) IsNot Nothing Then

                                            ' For other field types, a non-null value is stored as
                                            ' its ToString text. A null value is stored as an
                                            ' empty string.
                                            replaceValue = FieldDescriptor.GetValue(selectedOli).ToString
                                        Else
                                            replaceValue = String.Empty
                                        End If


                                End Select


                            Else
                                ' A name with no matching descriptor yields EmptyReturnString for
                                ' each product.
                                replaceValue = EmptyReturnString
                            End If
                        Catch ex As Exception
                            ' Per-product failures store the exception's message instead of
                            ' stopping the loop.
                            replaceValue = ex.Message
                        End Try
                End Select

                ' The counter advances after every product, including ones whose value came from a
                ' Catch.
                numberItr = numberItr + 1
            Next
            ' A Nothing result is replaced by EmptyReturnString before returning. It can arise
            ' from a null item number or name, or from a null value of field type 14.
            If returnvalue Is Nothing Then
                returnvalue = EmptyReturnString

            End If

            Return returnvalue

        Catch ex As Exception
            ' Exceptions outside the inner handlers, such as a failed product fetch, are passed
            ' back up to the caller.
            Throw ex
        End Try


    End Function

End Class
