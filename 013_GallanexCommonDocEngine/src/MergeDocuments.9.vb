' Fills one child line-item merge field in a Word document from the custom sub-entity records
' attached to the current contact, company, group, opportunity or activity. The sub-entity manager
' is found from the part of the property name before the dot, and the children are loaded in
' print-order or edit-date order. The first child's value is formatted by the field's data type
' and the format strings in Preferences, and then returned. The method then finds the matching
' Word field and writes each later child into the rows below it, inserting rows first if asked. It
' reads class state (HostTableName, the Current* records, Entity, HostFramework,
' EmptyReturnString) and leaves EntityListChildManager and EntityListChild set on the instance.
Option Strict Off
Option Explicit On

Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.Classes

Imports Gallanex.Common.Utilities

Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.Framework.MutableEntities
Imports Act.Shared.Collections

Imports Word = Microsoft.Office.Interop.Word

Imports Gallanex.Common.Classes.RTF


	
Partial Public Class MergeDocuments
	

#Region "Merge Word"
	
	#Region "Merge Word Child Line Items"
	
	''''' -----------------------------------------------------------------------------
	''''' <summary>
	''''' Merges a Word Variable line with attached Child List 
	''''' </summary>
	''''' <param name="oWord">Word Object</param>
	''''' <param name="PropertyName">Value of the Property Name field</param>
	''''' <param name="AutoExpandWordTable">Expands the word tables within the word document </param>
	''''' <param name="CurrentFieldValue">Value of the Current Field</param>
	''''' <returns>Merged value of the Property Name for the first child record</returns>
	''''' <remarks>
	''''' </remarks>
	''''' <history>
	'''''		[   5/10/2009	]	Created
	''''' </history>
	''''' -----------------------------------------------------------------------------
	
	Private Function MergeWordVariableChildLineItems(ByVal oWord As Object, _
										   ByVal PropertyName as string,
										   ByVal AutoExpandWordTable As Boolean, _
											 ByVal CurrentFieldValue as string, _
										   ByVal Preferences As PreferencesDataSet) As String
		Try
			Dim oSubEntityForm As frmSubEntityItemEditGallanex = Nothing
			Try
				If oSubEntityForm IsNot Nothing Then
					Dim oCurrentCompanyList As Act.Framework.Companies.CompanyList = CType(oSubEntityForm.GetEntityItem(), Act.Framework.CustomEntities.CustomSubEntity).GetCompanies(Nothing)
					If oCurrentCompanyList.Count > 0 Then
						Dim oNameFD As MutableEntityFieldDescriptor = Gallanex.Common.Classes.Companies.GetCompanyFieldDescriptorByANY("name", oSubEntityForm.HostFramework)
						oNameFD.SetValue("value", oCurrentCompanyList(0))
						oCurrentCompanyList(0).Update()
					End If
				End If

			Catch ex As Exception

			End Try

			Dim PropertyNamesSpliter() As Object = {Nothing}
			Dim AbbreviatedName As String = String.Empty
			Dim ValueToReturn As String = String.Empty


			'Get Entity Manager
			'Value of Name line will change depending if Property is "Property" or "Contact"

			'strip off the "CUST_" prefix for this call to Hostframework
			If PropertyName.IndexOf(".") <> -1 Then
				' Only the entity part of the name is kept: "CUST_Items.Price" gives "Items". A
				' name without a dot leaves AbbreviatedName empty, and the manager lookup below
				' then decides whether anything is merged.
				AbbreviatedName = PropertyName.Substring(0, PropertyName.IndexOf(".")).Replace("CUST_", "")
			End If

			' The manager is stored on the instance rather than a local, so its value outlives
			' this call; an unknown entity name ends the merge with an empty string and touches no
			' Word field.
			EntityListChildManager = Gallanex.Common.Classes.CustomSubEntity.GetEntityManager(Me.HostFramework, AbbreviatedName)
			If EntityListChildManager Is Nothing Then Return String.Empty

			Dim oSortCriteria(0) As SortCriteria

			'Field used to sort the entities from the Entity Manager
			Dim ChildPropertyFieldDesc As CustomEntityFieldDescriptor = Nothing
			' Children are ordered by a "Print Order" field when the entity has one, otherwise by
			' "Edit Date", both ascending, so table rows follow that order.
			ChildPropertyFieldDesc = Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByANYString("Print Order", EntityListChildManager)
			If ChildPropertyFieldDesc Is Nothing Then ChildPropertyFieldDesc = Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByANYString("Edit Date", EntityListChildManager)
			
			oSortCriteria = New SortCriteria() {New SortCriteria(ChildPropertyFieldDesc, System.ComponentModel.ListSortDirection.Ascending)}

			' The parent record is chosen by the host table. Activities are looked up through a
			' helper using Entity.ID instead of a parent object. For any other table
			' EntityListChild is not reassigned and keeps whatever the instance already held.
			Select Case HostTableName
				Case ACTTableName.Contact
					EntityListChild = EntityListChildManager.GetCustomSubEntities(CurrentContact, oSortCriteria)
				Case ACTTableName.Company
					EntityListChild = EntityListChildManager.GetCustomSubEntities(CurrentCompany, oSortCriteria)
				Case ACTTableName.Group
					EntityListChild = EntityListChildManager.GetCustomSubEntities(CurrentGroup, oSortCriteria)
				Case ACTTableName.Opportunities
					EntityListChild = EntityListChildManager.GetCustomSubEntities(CurrentOpportunity, oSortCriteria)
				Case ACTTableName.Activities
					EntityListChild = Gallanex.Common.Classes.CustomSubEntity.GetChildSubEntityList(HostFramework, EntityListChildManager, Entity.ID, oSortCriteria)
				Case Else

			End Select

			' Without a child list there is nothing to merge, so no Word field is searched or
			' changed.
			If EntityListChild Is Nothing Then Return String.Empty

			Dim CurrentValue As String = String.Empty

			Dim CurrentProperty As CustomEntityFieldDescriptor = Nothing

			' With no children the value stays empty and is turned into EmptyReturnString just
			' before returning.
			If EntityListChild.Count = 0 Then
				CurrentValue = ""
			Else
				Try
					' PropertyName is passed whole, including its entity prefix; the descriptor's
					' ACTFieldType then decides how the first child's value is turned into text.
					CurrentProperty = Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByANYString(PropertyName, EntityListChildManager)

					If CurrentProperty Is Nothing = False Then

						Select Case CurrentProperty.ACTFieldType

							Case Act.Framework.Database.FieldDataType.Text
								Try
									If CurrentProperty.GetValue(EntityListChild(0)) Is Nothing = False Then
										' Text values always go through the RTF converter with a
										' new RichTextBox. The result is checked again
										' case-insensitively: a leftover RTF header is converted a
										' second time, and text starting with a SPAN, DOCTYPE, P
										' or A tag is stripped to plain text. Anything else is
										' kept as returned.
										CurrentValue = ConvertRTFtoTXT(CType(CurrentProperty.GetValue(EntityListChild(0)), String), New Windows.Forms.RichTextBox)

										If CurrentValue.ToUpper.StartsWith("{\RTF1") = True Then

											CurrentValue = ConvertRTFtoTXT(CurrentValue, New Windows.Forms.RichTextBox)

										ElseIf CurrentValue.ToUpper.StartsWith("<SPAN ") = True Then
											CurrentValue = ConvertHtmlToPlainText(CurrentValue)
										ElseIf CurrentValue.ToUpper.StartsWith("<!DOCTYPE ") = True Then
											CurrentValue = ConvertHtmlToPlainText(CurrentValue)
										ElseIf CurrentValue.ToUpper.StartsWith("<P ") = True Then
											CurrentValue = ConvertHtmlToPlainText(CurrentValue)
										ElseIf CurrentValue.ToUpper.StartsWith("<A ") = True Then
											CurrentValue = ConvertHtmlToPlainText(CurrentValue)
										End If
									Else
										CurrentValue = ""
									End If
								Catch ex As Exception
									CurrentValue = EmptyReturnString
								End Try
							Case Act.Framework.Database.FieldDataType.CustomValueList

								Try

									CurrentValue = CType(CurrentProperty.GetValue(EntityListChild(0)), String)
								Catch ex As Exception
									CurrentValue = EmptyReturnString
								End Try

							Case Act.Framework.Database.FieldDataType.AnnualDate
								Dim AnnualDateformat As String

								' Each typed case reads its format string from Preferences. When
								' it is empty a default is written back, so later merges see it;
								' for example a currency value of 1234.5 with "{0:c}" gives the
								' current culture's currency text.
								AnnualDateformat = Preferences.GetValue("FieldDataType.AnnualEvent")
								If AnnualDateformat = String.Empty Then
									Preferences.SetValue("FieldDataType.AnnualEvent", "{0:d}")
									AnnualDateformat = "{0:d}"
								End If

								If CurrentProperty.GetValue(EntityListChild(0)) Is Nothing = False Then
									' Format strings are composite patterns with the value as
									' argument 0, so a stored format must contain "{0...}" for the
									' value to appear.
									CurrentValue = String.Format(AnnualDateformat, CurrentProperty.GetValue(EntityListChild(0)))
								Else
									CurrentValue = ""
								End If

							Case Act.Framework.Database.FieldDataType.Currency
								Dim CurrencyFormat As String

								CurrencyFormat = Preferences.GetValue("FieldDataType.Currency")
								If CurrencyFormat = String.Empty Then
									Preferences.SetValue("FieldDataType.Currency", "{0:c}")
									CurrencyFormat = "{0:c}"
								End If

								If CurrentProperty.GetValue(EntityListChild(0)) Is Nothing = False Then
									CurrentValue = String.Format(CurrencyFormat, CurrentProperty.GetValue(EntityListChild(0)))
								Else
									CurrentValue = ""
								End If

							Case Act.Framework.Database.FieldDataType.Date
								Dim DateFormat As String

								DateFormat = Preferences.GetValue("FieldDataType.Date")
								If DateFormat = String.Empty Then
									Preferences.SetValue("FieldDataType.Date", "{0:d}")
									DateFormat = "{0:d}"
								End If

								If CurrentProperty.GetValue(EntityListChild(0)) Is Nothing = False Then
									CurrentValue = String.Format(DateFormat, CurrentProperty.GetValue(EntityListChild(0)))
								Else
									CurrentValue = ""
								End If

							Case Act.Framework.Database.FieldDataType.DateTime
								Dim DateTimeFormat As String

								DateTimeFormat = Preferences.GetValue("FieldDataType.DateTime")
								If DateTimeFormat = String.Empty Then
									Preferences.SetValue("FieldDataType.DateTime", "{0:G}")
									DateTimeFormat = "{0:G}"
								End If

								If CurrentProperty.GetValue(EntityListChild(0)) Is Nothing = False Then
									CurrentValue = String.Format(DateTimeFormat, CurrentProperty.GetValue(EntityListChild(0)))
								Else
									CurrentValue = ""
								End If
							Case Act.Framework.Database.FieldDataType.Time
								Dim TimeFormat As String

								TimeFormat = Preferences.GetValue("FieldDataType.Time")
								If TimeFormat = String.Empty Then
									Preferences.SetValue("FieldDataType.Time", "{0:t}")
									TimeFormat = "{0:t}"
								End If

								If CurrentProperty.GetValue(EntityListChild(0)) Is Nothing = False Then
									CurrentValue = String.Format(TimeFormat, CurrentProperty.GetValue(EntityListChild(0)))
								Else
									CurrentValue = ""
								End If
							Case Act.Framework.Database.FieldDataType.Decimal
								Dim DecimalFormat As String

								DecimalFormat = Preferences.GetValue("FieldDataType.Decimal")
								If DecimalFormat = String.Empty Then
									Preferences.SetValue("FieldDataType.Decimal", "{0:n}")
									DecimalFormat = "{0:n}"
								End If

								If CurrentProperty.GetValue(EntityListChild(0)) Is Nothing = False Then
									CurrentValue = String.Format(DecimalFormat, CurrentProperty.GetValue(EntityListChild(0)))
								Else
									CurrentValue = ""
								End If
							Case Act.Framework.Database.FieldDataType.Number
								Dim NumberFormat As String

								NumberFormat = Preferences.GetValue("FieldDataType.Number")
								If NumberFormat = String.Empty Then
									Preferences.SetValue("FieldDataType.Number", "{0:n0}")
									NumberFormat = "{0:n0}"
								End If

								If CurrentProperty.GetValue(EntityListChild(0)) Is Nothing = False Then
									CurrentValue = String.Format(NumberFormat, CurrentProperty.GetValue(EntityListChild(0)))
								Else
									CurrentValue = ""
								End If

							Case Act.Framework.Database.FieldDataType.Logical
								Try
									' Yes/no text is stored as "true part:false part". With
									' "Yes:No" a true value gives "Yes" and a false one "No".
									Dim YesNoFormatString As String = Preferences.GetValue("FieldDataType.YesNo")
									If YesNoFormatString = String.Empty Then
										Preferences.SetValue("FieldDataType.YesNo", "TRUE:FALSE")
										YesNoFormatString = "TRUE:FALSE"
									End If

									' Option Strict Off lets the Object returned by GetValue be
									' compared with True through late binding.
									If CurrentProperty.GetValue(EntityListChild(0)) = True Then
										' If the preference has no colon, IndexOf returns -1 and
										' Substring(0, -1) throws, so the catch uses the raw
										' value's ToString; the false branch with no colon returns
										' the whole string.
										CurrentValue = YesNoFormatString.Substring(0, YesNoFormatString.IndexOf(":"))
									Else
										CurrentValue = YesNoFormatString.Substring(YesNoFormatString.IndexOf(":") + 1)
									End If

								Catch ex As Exception
									CurrentValue = CurrentProperty.GetValue(EntityListChild(0)).ToString
								End Try


							Case Else
								Try
									' Any other field type uses ToString; a null value leaves
									' CurrentValue empty.
									If CurrentProperty.GetValue(EntityListChild(0)) Is Nothing = False Then
										CurrentValue = CurrentProperty.GetValue(EntityListChild(0)).ToString
									End If

								Catch ex As Exception
									CurrentValue = CType(CurrentProperty.GetValue(EntityListChild(0)), String)
								End Try

						End Select

					Else
						CurrentValue = EmptyReturnString

					End If

				Catch ex As Exception
					' A failure while reading the first child makes the exception message the
					' returned merge value.
					CurrentValue = ex.Message
				End Try

			End If


			Dim bFirstTimeThruLoop As Boolean = True
			Dim bFindPropertyByCurrentFieldValue As Boolean = False
			' The target field is searched for in three passes, each stopping at the first match:
			' a field whose result text equals CurrentFieldValue, then "CHILD_LI:" plus the
			' property name, then the same wrapped in angle brackets. The match is selected, and
			' later steps read positions from that selection.
			For Each oField As Word.Field In oWord.ActiveDocument.Fields

				If CurrentFieldValue = oField.Result.Text Then
					oField.Select()
					bFindPropertyByCurrentFieldValue = True
					Exit For
				End If
			Next
			If bFindPropertyByCurrentFieldValue = False Then
				For Each oField As Word.Field In oWord.ActiveDocument.Fields
					If "CHILD_LI:" & PropertyName = oField.Result.Text Then
						oField.Select()
						bFindPropertyByCurrentFieldValue = True
						Exit For
					End If
				Next
			End If
			If bFindPropertyByCurrentFieldValue = False Then
				For Each oField As Word.Field In oWord.ActiveDocument.Fields
					If "<CHILD_LI:" & PropertyName & ">" = oField.Result.Text Then
						oField.Select()
						bFindPropertyByCurrentFieldValue = True
						Exit For
					End If
				Next
			End If


			' When no field matches, no rows are inserted or filled; only the first child's value
			' is returned.
			If bFindPropertyByCurrentFieldValue = True Then
				' Find.Execute runs with whatever settings the selection's Find object already
				' holds.
				oWord.Selection.Find.Execute()


				' 16 is wdStartOfRangeColumnNumber, the column of the matched field; with the row
				' number it fixes where the later children are written.
				Dim StartTableCell As Integer = oWord.Selection.Information(16)
				' 13 is wdStartOfRangeRowNumber, the row holding the matched field.
				Dim StartTableRow As Integer = oWord.Selection.Information(13)

				Dim rowint As Integer = 0

				Dim cellText As String = String.Empty
				' rowint counts children from zero, so the first child is skipped for insertion
				' and writing while later ones are offset one row each from the field's row.
				For Each child As CustomSubEntityGallanex In EntityListChild

					' With auto-expand, one row is inserted below the selection for each child
					' after the first, so a table holding only the field's row grows to one row
					' per child.
					If AutoExpandWordTable Then
						If rowint <> 0 Then
							oWord.Selection.InsertRowsBelow(1)

						End If
					End If
					Try
						If CurrentProperty Is Nothing = False Then
							Select Case CurrentProperty.ACTFieldType

								Case Act.Framework.Database.FieldDataType.Text
									Try
										' Children are formatted with the same rules as the first
										' child above, but this per-cell value goes only into the
										' table.
										cellText = ConvertRTFtoTXT(CType(CurrentProperty.GetValue(child), String), New Windows.Forms.RichTextBox)

										If cellText.ToUpper.StartsWith("{\RTF1") = True Then

											cellText = ConvertRTFtoTXT(cellText, New Windows.Forms.RichTextBox)

										ElseIf cellText.ToUpper.StartsWith("<SPAN ") = True Then
											cellText = ConvertHtmlToPlainText(cellText)
										ElseIf cellText.ToUpper.StartsWith("<!DOCTYPE ") = True Then
											cellText = ConvertHtmlToPlainText(cellText)
										ElseIf cellText.ToUpper.StartsWith("<P ") = True Then
											cellText = ConvertHtmlToPlainText(cellText)
										ElseIf cellText.ToUpper.StartsWith("<A ") = True Then
											cellText = ConvertHtmlToPlainText(cellText)
										End If

									Catch ex As Exception
										cellText = EmptyReturnString
									End Try

								Case Act.Framework.Database.FieldDataType.CustomValueList

									Try

										cellText = CType(CurrentProperty.GetValue(child), String)
									Catch ex As Exception
										cellText = EmptyReturnString
									End Try


								Case Act.Framework.Database.FieldDataType.AnnualDate
									Dim AnnualDateformat As String

									AnnualDateformat = Preferences.GetValue("FieldDataType.AnnualEvent")
									If AnnualDateformat = String.Empty Then
										Preferences.SetValue("FieldDataType.AnnualEvent", "{0:d}")
										AnnualDateformat = "{0:d}"
									End If

									' Unlike the first-child block, there is no null check here;
									' String.Format writes a null argument as an empty string, so
									' a missing date or number gives an empty cell.
									cellText = String.Format(AnnualDateformat, CurrentProperty.GetValue(child))


								Case Act.Framework.Database.FieldDataType.Currency
									Dim CurrencyFormat As String

									CurrencyFormat = Preferences.GetValue("FieldDataType.Currency")
									If CurrencyFormat = String.Empty Then
										Preferences.SetValue("FieldDataType.Currency", "{0:c}")
										CurrencyFormat = "{0:c}"
									End If

									cellText = String.Format(CurrencyFormat, CurrentProperty.GetValue(child))

								Case Act.Framework.Database.FieldDataType.Date
									Dim DateFormat As String

									DateFormat = Preferences.GetValue("FieldDataType.Date")
									If DateFormat = String.Empty Then
										Preferences.SetValue("FieldDataType.Date", "{0:d}")
										DateFormat = "{0:d}"
									End If

									cellText = String.Format(DateFormat, CurrentProperty.GetValue(child))

								Case Act.Framework.Database.FieldDataType.DateTime
									Dim DateTimeFormat As String

									DateTimeFormat = Preferences.GetValue("FieldDataType.DateTime")
									If DateTimeFormat = String.Empty Then
										Preferences.SetValue("FieldDataType.DateTime", "{0:G}")
										DateTimeFormat = "{0:G}"
									End If

									cellText = String.Format(DateTimeFormat, CurrentProperty.GetValue(child))

								Case Act.Framework.Database.FieldDataType.Time
									Dim TimeFormat As String

									TimeFormat = Preferences.GetValue("FieldDataType.Time")
									If TimeFormat = String.Empty Then
										Preferences.SetValue("FieldDataType.Time", "{0:t}")
										TimeFormat = "{0:t}"
									End If

									cellText = String.Format(TimeFormat, CurrentProperty.GetValue(child))

								Case Act.Framework.Database.FieldDataType.Decimal
									Dim DecimalFormat As String

									DecimalFormat = Preferences.GetValue("FieldDataType.Decimal")
									If DecimalFormat = String.Empty Then
										Preferences.SetValue("FieldDataType.Decimal", "{0:n}")
										DecimalFormat = "{0:n}"
									End If

									cellText = String.Format(DecimalFormat, CurrentProperty.GetValue(child))

								Case Act.Framework.Database.FieldDataType.Number
									Dim NumberFormat As String

									NumberFormat = Preferences.GetValue("FieldDataType.Number")
									If NumberFormat = String.Empty Then
										Preferences.SetValue("FieldDataType.Number", "{0:n0}")
										NumberFormat = "{0:n0}"
									End If

									cellText = String.Format(NumberFormat, CurrentProperty.GetValue(child))

								Case Act.Framework.Database.FieldDataType.Logical
									Try
										Dim YesNoFormatString As String = Preferences.GetValue("FieldDataType.YesNo")
										If YesNoFormatString = String.Empty Then
											Preferences.SetValue("FieldDataType.YesNo", "TRUE:FALSE")
											YesNoFormatString = "TRUE:FALSE"
										End If

										' Same "true part:false part" split as above; a format
										' without a colon falls back to the raw value's text.
										If CurrentProperty.GetValue(child) = True Then
											cellText = YesNoFormatString.Substring(0, YesNoFormatString.IndexOf(":"))
										Else
											cellText = YesNoFormatString.Substring(YesNoFormatString.IndexOf(":") + 1)
										End If

									Catch ex As Exception
										cellText = CurrentProperty.GetValue(child).ToString
									End Try


								Case Else
									Try
										' A null value gives an empty cell rather than
										' EmptyReturnString.
										If CurrentProperty.GetValue(child) Is Nothing = False Then


											cellText = CurrentProperty.GetValue(child).ToString
										Else
											cellText = String.Empty
										End If

									Catch ex As Exception
										cellText = CType(CurrentProperty.GetValue(child), String)
									End Try

							End Select

						Else
							' If the property descriptor was not found, every later cell gets
							' EmptyReturnString.
							cellText = EmptyReturnString

						End If

					Catch ex As Exception
						' A failure while formatting one child writes the exception message into
						' that child's cell and the loop goes on to the next child.
						cellText = ex.Message
					End Try

					If rowint <> 0 Then

						' Cells are written only from the second child on, into the row rowint
						' rows below the merge field's row in the first table in the selection.
						' The second child (rowint 1) goes to the row just below the field and the
						' third to the one after. The first child reaches the field's row through
						' the returned value rather than this write. If the row does not exist, Word
						' raises an error that the per-cell Try does not catch, so it leaves
						' through the outer handler.
						oWord.Selection.Tables(1).Cell(StartTableRow + rowint, StartTableCell).Range.Text = cellText
					End If

					' The counter rises for every child, including the first, so the row offsets
					' stay aligned with the inserted rows.
					rowint = rowint + 1
				Next


			End If


			' An empty value, from no children or a null first value, is replaced by
			' EmptyReturnString so the field never receives an empty result.
			If CurrentValue = String.Empty Then
				CurrentValue = EmptyReturnString
			End If
			Return CurrentValue

		Catch ex As Exception
			' Errors from the Word calls, such as writing to a row that does not exist, reach the
			' caller here after any cells already written remain in the document.
			Throw ex
		End Try


	End Function

	
	#End Region
	
#End Region
	
End Class
