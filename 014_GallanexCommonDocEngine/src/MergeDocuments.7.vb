' Merges one product line-item column of the current opportunity into a Word table, driven through
' late-bound COM calls. Products are fetched in the order named by the Product.SortOrderField
' preference, and the requested property is formatted the same way for each product. Built-in
' names use CallByName with a format string taken from preferences, and any other name is resolved
' to a product field and formatted by its field type. The first product's value is returned to the
' caller, and every later product is written into the rows beneath the located placeholder cell,
' optionally inserting those rows first. The formatting block appears twice, once for the return
' value and once inside the row loop, so a change to one must be mirrored in the other.
Imports System.ComponentModel

Imports System.Data.SqlClient

Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities

Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.Framework.Contacts
Imports Act.Framework.CustomEntities
Imports Act.Framework.EmailTracking
Imports Act.Framework.Database
Imports Act.Framework.MutableEntities
Imports Act.Framework.TimeAndExpense
Imports Act.Framework.Opportunities
Imports Act.Framework.Preferences
Imports Act.Framework.Projects

Imports Act.UI
Imports Act.UI.Darwin
Imports Act.Shared

Imports Act.Shared.Collections
Imports Act.Shared.Database
Imports Act.Shared.Identifiers

Imports TXTextControl
Imports TXTextControl.Web
Imports TXTextControl.ReportingPrinting

Imports Microsoft.Office.Interop

Partial Public Class MergeDocuments


#Region " Private Methods "
	''' <summary>
	''' Returns the formatted value of PropertyName for the first product, or EmptyReturnString when
	''' that is empty, and fills the table rows below the placeholder with the remaining products.
	''' FindValue, when not empty, replaces the default search text built from the OPP_LI: prefix.
	''' AutoExpandWordTable decides whether a row is inserted for each product after the first.
	''' </summary>
	Private Function MergeWordVariableOpportunityLineItemsObjectMutable(ByVal oWord As Object, _
			 ByVal PropertyName As String, _
			 ByVal AutoExpandWordTable As Boolean, _
			 ByVal FindValue As String) As String


		Try
			Dim MEP As MutableEntityFieldDescriptor

			'// Set up the default sort properties
			Dim OpportunityProducts As Object
			Dim OpportunityProductsParams(0) As Object
			OpportunityProductsParams(0) = Nothing
			OpportunityProducts = Nothing

			Dim EntityFieldDescriptor As MutableEntityFieldDescriptor
			' Descriptors without a display name are skipped and the first display name equal to
			' the sort preference wins; when none matches, MEP stays Nothing and the default
			' product order is used.
			For Each EntityFieldDescriptor In HostFramework.Products.OpportunityProductManager.GetMutableEntityFieldDescriptors
				If (EntityFieldDescriptor.DisplayName IsNot Nothing) Then
					If EntityFieldDescriptor.DisplayName = DocEngine.Preferences.GetValue("Product.SortOrderField") Then
						MEP = EntityFieldDescriptor
						Exit For
					End If
				End If
			Next

			Dim OpportunitySort1 As SortCriteria
			Dim OpportunitiesSort() As SortCriteria


			Dim OpportunityProductSort() As SortCriteria

			' With a matching descriptor, products are requested in ascending order of that field.
			If Not MEP Is Nothing Then
				ReDim OpportunityProductSort(0)
				OpportunitySort1 = New SortCriteria(MEP.PropertyDescriptor, ListSortDirection.Ascending)
				ReDim OpportunitiesSort(0)
				OpportunitiesSort(0) = New SortCriteria(MEP.PropertyDescriptor, ListSortDirection.Ascending)
				OpportunityProductSort = OpportunitiesSort
				OpportunityProducts = Me.CurrentOpportunity.GetProducts(OpportunityProductSort) ' PropertySortOrder
				If System.Reflection.Assembly. _
					GetEntryAssembly.GetName.Version < New System.Version(12, 0, 0, 0) Then
					OpportunityProducts.sort(OpportunityProductSort)
				End If
			Else
				' Passing Nothing leaves the ordering to GetProducts.
				OpportunityProducts = Me.CurrentOpportunity.GetProducts(Nothing) ' DefaultSortOrder
			End If


			'// Get the value we are going to return
			Dim tempString As String = String.Empty


			'// Determine if we have something to loop thru.
			If OpportunityProducts.Count = 0 Then
				' An empty product list yields an empty string here, which becomes
				' EmptyReturnString at the end; the Word search below still runs, but the row loop
				' writes nothing.
				tempString = ""
			Else
				Dim ProductOpportunity As OpportunityProduct
				' Only the first product feeds the return value; the loop further down handles the
				' rest.
				ProductOpportunity = OpportunityProducts(0)
				' Both sides are upper-cased, so names match regardless of case, e.g. "price"
				' selects the Price branch.
				Select Case PropertyName.ToUpper
					Case "ItemNumber".ToUpper
						tempString = CType(CallByName(ProductOpportunity, "ItemNumber", CallType.Get), String)
					Case "Name".ToUpper
						tempString = CType(CallByName(ProductOpportunity, "Name", CallType.Get), String)
					Case "Position".ToUpper
						' Position is 1-based, so the first product is always "1".
						tempString = "1"
					Case "Cost".ToUpper
						' Each built-in numeric branch first formats with a hard-coded default,
						' then overwrites it using the preference format string. An empty
						' preference is saved back as that default, so later calls read the stored
						' value. If the stored format string is rejected, the catch falls back to
						' a plain string conversion. Example: a Cost of 12.5 with "c" gives
						' "$12.50" under an en-US culture.
						tempString = CType(CallByName(ProductOpportunity, "Cost", CallType.Get), Decimal).ToString("c")
						Try
							Dim CostformatString As String

							CostformatString = DocEngine.Preferences.GetValue("Cost.FormatString")
							If CostformatString = String.Empty Then
								DocEngine.Preferences.SetValue("Cost.FormatString", "c")
								CostformatString = "c"
							End If

							tempString = CType(CallByName(ProductOpportunity, "Cost", CallType.Get), Decimal).ToString(CostformatString)
						Catch ex As System.Exception
							tempString = CType(CallByName(ProductOpportunity, "Cost", CallType.Get), String)
						End Try

					Case "Discount".ToUpper
						' The p format multiplies by 100, so a Discount of 0.15 shows as 15.00
						' followed by a percent sign.
						tempString = CType(CallByName(ProductOpportunity, "Discount", CallType.Get), Decimal).ToString("p")

						Try
							Dim DiscountformatString As String

							DiscountformatString = DocEngine.Preferences.GetValue("Discount.FormatString")
							If DiscountformatString = String.Empty Then
								DocEngine.Preferences.SetValue("Discount.FormatString", "p")
								DiscountformatString = "p"
							End If

							tempString = CType(CallByName(ProductOpportunity, "Discount", CallType.Get), Decimal).ToString(DiscountformatString)
						Catch ex As System.Exception
							tempString = CType(CallByName(ProductOpportunity, "Discount", CallType.Get), String)
						End Try


					Case "AdjPrice".ToUpper
						' AdjPrice is read from the product's DiscountPrice property; no property
						' named AdjPrice is read.
						tempString = CType(CallByName(ProductOpportunity, "DiscountPrice", CallType.Get), Decimal).ToString("c")

						Try
							Dim AdjPriceformatString As String

							AdjPriceformatString = DocEngine.Preferences.GetValue("AdjPrice.FormatString")
							If AdjPriceformatString = String.Empty Then
								DocEngine.Preferences.SetValue("AdjPrice.FormatString", "c")
								AdjPriceformatString = "c"
							End If

							tempString = CType(CallByName(ProductOpportunity, "DiscountPrice", CallType.Get), Decimal).ToString(AdjPriceformatString)
						Catch ex As System.Exception
							tempString = CType(CallByName(ProductOpportunity, "DiscountPrice", CallType.Get), String)
						End Try

					Case "Price".ToUpper
						tempString = CType(CallByName(ProductOpportunity, "Price", CallType.Get), Decimal).ToString("c")

						Try
							Dim priceformatString As String
							priceformatString = DocEngine.Preferences.GetValue("Price.FormatString")
							If priceformatString = String.Empty Then
								DocEngine.Preferences.SetValue("Price.FormatString", "c")
								priceformatString = "c"
							End If

							tempString = CType(CallByName(ProductOpportunity, "Price", CallType.Get), Decimal).ToString(priceformatString)
						Catch ex As System.Exception
							tempString = CType(CallByName(ProductOpportunity, "Price", CallType.Get), String)
						End Try


					Case "Quantity".ToUpper
						' N2 keeps two decimals with group separators, so a Quantity of 3 becomes
						' "3.00" and 1500 becomes "1,500.00" in en-US.
						tempString = CType(CallByName(ProductOpportunity, "Quantity", CallType.Get), Decimal).ToString("N2")

						Try
							Dim QuantityformatString As String

							QuantityformatString = DocEngine.Preferences.GetValue("Quantity.FormatString")
							If QuantityformatString = String.Empty Then
								DocEngine.Preferences.SetValue("Quantity.FormatString", "N2")
								QuantityformatString = "N2"
							End If

							tempString = CType(CallByName(ProductOpportunity, "Quantity", CallType.Get), Decimal).ToString(QuantityformatString)
						Catch ex As System.Exception
							tempString = CType(CallByName(ProductOpportunity, "Quantity", CallType.Get), String)
						End Try

					Case "Total".ToUpper
						tempString = CType(CallByName(ProductOpportunity, "Total", CallType.Get), Decimal).ToString("c")
						Try
							Dim TotalformatString As String
							TotalformatString = DocEngine.Preferences.GetValue("Total.FormatString")

							If TotalformatString = String.Empty Then
								DocEngine.Preferences.SetValue("Total.FormatString", "c")
								TotalformatString = "c"
							End If

							tempString = CType(CallByName(ProductOpportunity, "Total", CallType.Get), Decimal).ToString(TotalformatString)
						Catch ex As System.Exception
							tempString = CType(CallByName(ProductOpportunity, "Total", CallType.Get), String)
						End Try


					Case Else
						Try
							' Any other name is treated as a product field column, looked up first
							' by the whole upper-cased name, then by the text after the first dot.
							' For "Product.Color" the lookups are "PRODUCT.COLOR" and then
							' "Color"; with no dot, IndexOf returns -1, so the second lookup uses
							' the whole name in its original case.
							MEP = Common.Classes.Opportunities.GetProductFieldDescriptorByColumnName(Me.HostFramework, PropertyName.ToUpper)
							If MEP Is Nothing Then
								MEP = Common.Classes.Opportunities.GetProductFieldDescriptorByColumnName(Me.HostFramework, PropertyName.Substring(PropertyName.IndexOf(".") + 1))
							End If
							If Not MEP Is Nothing Then
								' Dates format as a short date, times as a short time, numerics
								' with group separators and no decimals (1234.7 gives "1,235" in
								' en-US), and currency with the culture's symbol; other types use
								' ToString, with a null value giving an empty string.
								Select Case MEP.ACTFieldType
									Case ACTFieldTypes.ACTDate, ACTFieldTypes.ACTBirthDate, ACTFieldTypes.ACTAnniversaryDate
										tempString = String.Format("{0:d}", MEP.GetValue(ProductOpportunity))
									Case ACTFieldTypes.ACTTime
										tempString = String.Format("{0:t}", MEP.GetValue(ProductOpportunity))
									Case ACTFieldTypes.ACTNumeric
										tempString = String.Format("{0:n0}", MEP.GetValue(ProductOpportunity))
									Case ACTFieldTypes.ACTCurrency
										tempString = String.Format("{0:c}", MEP.GetValue(ProductOpportunity))
									Case Else
										If Not MEP.GetValue(ProductOpportunity) Is Nothing Then
											tempString = CStr(MEP.GetValue(ProductOpportunity).ToString)
										Else
											tempString = String.Empty
										End If
								End Select
							Else

								' A name that matches no product field yields EmptyReturnString.
								tempString = Me.EmptyReturnString
							End If

						Catch ex As System.Exception
							' A failure here does not abort the merge; the exception message
							' itself becomes the merged value.
							tempString = ex.Message
						End Try
				End Select
			End If

			' An empty FindValue searches for "OPP_LI:" followed by PropertyName, e.g.
			' "OPP_LI:Price".
			If FindValue = String.Empty Then
				oWord.Selection.Find.Text = "OPP_LI:" & PropertyName
			Else
				oWord.Selection.Find.Text = FindValue
			End If


			' Every option is set explicitly because Word keeps Find settings between searches, so
			' case, wildcard or format options left by an earlier search would otherwise change
			' what matches.
			oWord.Selection.Find.MatchCase = False
			oWord.Selection.Find.Forward = True
			oWord.Selection.Find.Wrap = 1 'wdFindContinue

			oWord.Selection.Find.Format = False
			oWord.Selection.Find.MatchCase = False
			oWord.Selection.Find.MatchWholeWord = False
			oWord.Selection.Find.MatchWildcards = False
			oWord.Selection.Find.MatchSoundsLike = False
			oWord.Selection.Find.MatchAllWordForms = False
			' Rows are filled only when the placeholder is found. A successful Execute moves the
			' Selection onto the matched text, which is why the Information and Tables calls below
			' refer to the placeholder's cell.
			If oWord.Selection.Find.Execute = True Then

				Dim iOppColumn As Integer
				' The placeholder's column and row are captured once, before any rows are
				' inserted, and every product's target cell is computed from them.
				iOppColumn = oWord.Selection.Information(16)
				Dim iOppRow As Integer = oWord.Selection.Information(13)

				'// Loop thru the Products and set the field values
				Dim idx As Integer = 0
				Dim TargetValue As String = String.Empty

				Dim ProductOpportunity As OpportunityProduct

				' Formatting here repeats the rules used for the return value, once per product;
				' the first product's value computed in the loop is not written anywhere.
				For Each ProductOpportunity In OpportunityProducts
					If AutoExpandWordTable Then
						' A row is inserted for each product after the first, so the table grows
						' by Count - 1 rows. Without auto-expand, the table must already hold that
						' many rows below the placeholder, or the Cell call fails and the error
						' reaches the caller.
						If Not idx = 0 Then oWord.Selection.InsertRowsBelow()
					End If

					Select Case PropertyName.ToUpper
						Case "ItemNumber".ToUpper
							TargetValue = CType(CallByName(ProductOpportunity, "ItemNumber", CallType.Get), String)
						Case "Name".ToUpper
							TargetValue = CType(CallByName(ProductOpportunity, "Name", CallType.Get), String)
						Case "Position".ToUpper
							' Position follows the loop counter, so the third product gets "3".
							TargetValue = (idx + 1).ToString
						Case "Cost".ToUpper
							TargetValue = CType(CallByName(ProductOpportunity, "Cost", CallType.Get), Decimal).ToString("c")
							Try
								Dim CostformatString As String
								CostformatString = DocEngine.Preferences.GetValue("Cost.FormatString")

								If CostformatString = String.Empty Then
									DocEngine.Preferences.SetValue("Cost.FormatString", "c")
									CostformatString = "c"
								End If

								TargetValue = CType(CallByName(ProductOpportunity, "Cost", CallType.Get), Decimal).ToString(CostformatString)
							Catch ex As System.Exception
								TargetValue = CType(CallByName(ProductOpportunity, "Cost", CallType.Get), String)
							End Try
						Case "Discount".ToUpper
							TargetValue = CType(CallByName(ProductOpportunity, "Discount", CallType.Get), Decimal).ToString("p")

							Try
								Dim DiscountformatString As String
								DiscountformatString = DocEngine.Preferences.GetValue("Discount.FormatString")

								If DiscountformatString = String.Empty Then
									DocEngine.Preferences.SetValue("Discount.FormatString", "p")
									DiscountformatString = "p"
								End If

								TargetValue = CType(CallByName(ProductOpportunity, "Discount", CallType.Get), Decimal).ToString(DiscountformatString)
							Catch ex As System.Exception
								TargetValue = CType(CallByName(ProductOpportunity, "Discount", CallType.Get), String)
							End Try

						Case "AdjPrice".ToUpper
							TargetValue = CType(CallByName(ProductOpportunity, "DiscountPrice", CallType.Get), Decimal).ToString("c")

							Try
								Dim AdjPriceformatString As String
								AdjPriceformatString = DocEngine.Preferences.GetValue("AdjPrice.FormatString")

								If AdjPriceformatString = String.Empty Then
									DocEngine.Preferences.SetValue("AdjPrice.FormatString", "c")
									AdjPriceformatString = "c"
								End If

								TargetValue = CType(CallByName(ProductOpportunity, "DiscountPrice", CallType.Get), Decimal).ToString(AdjPriceformatString)
							Catch ex As System.Exception
								TargetValue = CType(CallByName(ProductOpportunity, "DiscountPrice", CallType.Get), String)
							End Try

						Case "Price".ToUpper
							TargetValue = CType(CallByName(ProductOpportunity, "Price", CallType.Get), Decimal).ToString("c")

							Try
								Dim PriceformatString As String
								PriceformatString = DocEngine.Preferences.GetValue("Price.FormatString")

								If PriceformatString = String.Empty Then
									DocEngine.Preferences.SetValue("Price.FormatString", "c")
									PriceformatString = "c"
								End If

								TargetValue = CType(CallByName(ProductOpportunity, "Price", CallType.Get), Decimal).ToString(PriceformatString)
							Catch ex As System.Exception
								TargetValue = CType(CallByName(ProductOpportunity, "Price", CallType.Get), String)
							End Try

						Case "Quantity".ToUpper
							TargetValue = CType(CallByName(ProductOpportunity, "Quantity", CallType.Get), Decimal).ToString("N2")


							Try
								Dim QuantityformatString As String
								QuantityformatString = DocEngine.Preferences.GetValue("Quantity.FormatString")

								If QuantityformatString = String.Empty Then
									DocEngine.Preferences.SetValue("Quantity.FormatString", "N2")
									QuantityformatString = "N2"
								End If

								TargetValue = CType(CallByName(ProductOpportunity, "Quantity", CallType.Get), Decimal).ToString(QuantityformatString)
							Catch ex As System.Exception
								TargetValue = CType(CallByName(ProductOpportunity, "Quantity", CallType.Get), String)
							End Try

						Case "Total".ToUpper
							TargetValue = CType(CallByName(ProductOpportunity, "Total", CallType.Get), Decimal).ToString("c")
							Try
								Dim TotalformatString As String
								TotalformatString = DocEngine.Preferences.GetValue("Total.FormatString")

								If TotalformatString = String.Empty Then
									DocEngine.Preferences.SetValue("Total.FormatString", "c")
									TotalformatString = "c"
								End If

								TargetValue = CType(CallByName(ProductOpportunity, "Total", CallType.Get), Decimal).ToString(TotalformatString)
							Catch ex As System.Exception
								TargetValue = CType(CallByName(ProductOpportunity, "Total", CallType.Get), String)
							End Try

						Case Else
							Try
								' The same two-step field lookup as for the return value, repeated
								' for every product.
								MEP = Common.Classes.Opportunities.GetProductFieldDescriptorByColumnName(Me.HostFramework, PropertyName.ToUpper)
								If MEP Is Nothing Then
									MEP = Common.Classes.Opportunities.GetProductFieldDescriptorByColumnName(Me.HostFramework, PropertyName.Substring(PropertyName.IndexOf(".") + 1))
								End If
								If Not MEP Is Nothing Then
									Select Case MEP.ACTFieldType
										Case ACTFieldTypes.ACTDate, ACTFieldTypes.ACTBirthDate, ACTFieldTypes.ACTAnniversaryDate
											TargetValue = String.Format("{0:d}", MEP.GetValue(ProductOpportunity))
										Case ACTFieldTypes.ACTTime
											TargetValue = String.Format("{0:t}", MEP.GetValue(ProductOpportunity))
										Case ACTFieldTypes.ACTNumeric
											TargetValue = String.Format("{0:n0}", MEP.GetValue(ProductOpportunity))
										Case ACTFieldTypes.ACTCurrency
											TargetValue = String.Format("{0:c}", MEP.GetValue(ProductOpportunity))
										Case Else


											If Not MEP.GetValue(ProductOpportunity) Is Nothing Then
												TargetValue = CStr(MEP.GetValue(ProductOpportunity).ToString)
											Else
												TargetValue = String.Empty
											End If
									End Select
								Else

									TargetValue = Me.EmptyReturnString
								End If

							Catch ex As System.Exception
								' The exception message is written into the cell instead of
								' stopping the loop.
								TargetValue = ex.Message
							End Try
					End Select

					' Product 0 is skipped because its value is the return value. Product idx goes
					' idx rows below the placeholder's row.
					If Not idx = 0 Then
						'// Set the value in the Word Table
						oWord.Selection.Tables(1).Cell(iOppRow + idx, iOppColumn).Range.Text = TargetValue
					End If
					' idx is the product's offset from the placeholder row. For example, with the
					' placeholder in row 2, the third product (idx 2) goes into row 4.
					idx = idx + 1
				Next
			End If

			' Callers never receive an empty string: an empty list, an empty field value or an
			' empty formatted value all become EmptyReturnString.
			If tempString = String.Empty Then tempString = Me.EmptyReturnString
			Return tempString

		Catch exception As System.Exception
			Throw exception
		End Try
	End Function
#End Region

End Class
