' Turns a named opportunity property into display text for the shared Opportunities class.
' GetValueMutable upper-cases the requested name and matches it against fixed aliases, with or
' without an "OPPORTUNITY." prefix. Most values are read through field descriptors from
' GetOpportunityFieldDescriptorByANYMutable, while Billto_ and Shipto_ names read the passed
' contact through GetValueExtendedField. Unlisted names fall back to a descriptor lookup by the
' raw name and are formatted by the field's data type. Empty results become the caller's default
' string, and failures outside the fallback branch are rethrown as ACTObjectIsNull.
#Region " Imports "

Imports Act.Framework

#End Region

Partial Public Class Opportunities

#Region " Get Value MUTABLE "
	''' <summary>
	''' cContact is read only by the Billto_ and Shipto_ branches; every other name ignores it.
	''' sEmptyReturnStringValue is returned whenever the chosen branch yields an empty string or the
	''' fallback lookup fails, so a caller can pass a placeholder such as "N/A" instead of getting
	''' blank text.
	''' </summary>
	Public Overloads Shared Function GetValueMutable(ByVal HostFramework As ActFramework, ByVal PropertyName As String, ByVal CurrentOpportunity As Act.Framework.Opportunities.Opportunity, _
							Optional ByVal cContact As Act.Framework.Contacts.Contact = Nothing, _
							Optional ByVal sEmptyReturnStringValue As String = "") As String

		Try
			' The throw happens inside the Try, so it is caught below and replaced by a new
			' ACTObjectIsNull carrying the generic message.
			If CurrentOpportunity Is Nothing Then Throw New ExceptionCustom.ACTObjectIsNull("ACT Opportunity object is null.")
			Dim ReturnValue As String = String.Empty

			' Both sides are upper-cased, so matching ignores case: "opportunity.amount" and
			' "Amount" reach the same branch. A Nothing PropertyName throws here and ends in the
			' outer Catch. Select Case runs only the first Case that matches.
			Select Case PropertyName.ToUpper
				Case "ActualCloseDate".ToUpper, "OPPORTUNITY.ActualCloseDate".ToUpper
					' GetValue returns Object, so ToShortDateString binds at run time; a missing
					' or non-date value throws and reaches the outer Catch. The text follows the
					' current culture's short date pattern.
					ReturnValue = GetOpportunityFieldDescriptorByANYMutable(HostFramework, "ActualCloseDate").GetValue(CurrentOpportunity).ToShortDateString

				Case "Amount".ToUpper, "OPPORTUNITY.Amount".ToUpper
					' Amount is stored in the TOTALEXTENDEDAMT field. The "c" format uses the
					' current culture, so 1234.5 becomes "$1,234.50" under en-US.
					ReturnValue = DirectCast(GetOpportunityFieldDescriptorByANYMutable(HostFramework, "TOTALEXTENDEDAMT").GetValue(CurrentOpportunity), Decimal).ToString("c")

				' A Case with no body leaves ReturnValue empty, so these names return
				' sEmptyReturnStringValue.
				Case "Associates".ToUpper, "OPPORTUNITY.Associates".ToUpper

				' Bill-to values come from the contact, not the opportunity; each name maps to a
				' contact field name handed to GetValueExtendedField.
				Case "Billto_Contact".ToUpper
					ReturnValue = GetValueExtendedField(HostFramework, "Contact", cContact)

				Case "Billto_Company".ToUpper
					ReturnValue = GetValueExtendedField(HostFramework, "Company", cContact)

				Case "Billto_Address1".ToUpper
					ReturnValue = GetValueExtendedField(HostFramework, "BUSINESS_LINE1", cContact)

				Case "Billto_Address2".ToUpper
					ReturnValue = GetValueExtendedField(HostFramework, "BUSINESS_LINE2", cContact)

				Case "Billto_City".ToUpper
					ReturnValue = GetValueExtendedField(HostFramework, "BUSINESS_CITY", cContact)

				Case "Billto_State".ToUpper
					ReturnValue = GetValueExtendedField(HostFramework, "BUSINESS_STATE", cContact)

				Case "Billto_PostalCode".ToUpper
					ReturnValue = GetValueExtendedField(HostFramework, "BUSINESS_POSTALCODE", cContact)

				Case "Billto_Country".ToUpper
					ReturnValue = GetValueExtendedField(HostFramework, "BUSINESS_COUNTRYNAME", cContact)

				Case "Billto_Email".ToUpper
					ReturnValue = GetValueExtendedField(HostFramework, "BUSINESS_EMAIL", cContact)

				Case "Billto_Phone".ToUpper
					ReturnValue = GetValueExtendedField(HostFramework, "BUSINESS_PHONE", cContact)

				Case "Billto_Fax".ToUpper
					ReturnValue = GetValueExtendedField(HostFramework, "FAX_PHONE", cContact)

				Case "Competitor".ToUpper
					' The Object result is assigned to a String through implicit run-time
					' conversion.
					ReturnValue = GetOpportunityFieldDescriptorByANYMutable(HostFramework, "Competitor").GetValue(CurrentOpportunity)

				Case "CompanyName".ToUpper, "OPPORTUNITY.CompanyName".ToUpper
				Case "ContactName".ToUpper
				Case "OPPORTUNITY.Contacts".ToUpper

				Case "CreateDate".ToUpper, "OPPORTUNITY.Created".ToUpper, "OPPORTUNITY.CreateDate".ToUpper
					ReturnValue = GetOpportunityFieldDescriptorByANYMutable(HostFramework, "CreateDate").GetValue(CurrentOpportunity)

				Case "CreatorName".ToUpper, "OPPORTUNITY.CreatorName".ToUpper

				Case "CustomField1".ToUpper, "OPPORTUNITY.CustomField1".ToUpper
					ReturnValue = GetOpportunityFieldDescriptorByANYMutable(HostFramework, "User1").GetValue(CurrentOpportunity)

				Case "CustomField2".ToUpper, "OPPORTUNITY.CustomField2".ToUpper
					ReturnValue = GetOpportunityFieldDescriptorByANYMutable(HostFramework, "User2").GetValue(CurrentOpportunity)

				Case "CustomField3".ToUpper, "OPPORTUNITY.CustomField3".ToUpper
					ReturnValue = GetOpportunityFieldDescriptorByANYMutable(HostFramework, "User3").GetValue(CurrentOpportunity)

				Case "CustomField4".ToUpper, "OPPORTUNITY.CustomField4".ToUpper
					ReturnValue = GetOpportunityFieldDescriptorByANYMutable(HostFramework, "User4").GetValue(CurrentOpportunity)

				Case "CustomField5".ToUpper, "OPPORTUNITY.CustomField5".ToUpper
					ReturnValue = GetOpportunityFieldDescriptorByANYMutable(HostFramework, "User5").GetValue(CurrentOpportunity)

				Case "CustomField6".ToUpper, "OPPORTUNITY.CustomField6".ToUpper
					ReturnValue = GetOpportunityFieldDescriptorByANYMutable(HostFramework, "User6").GetValue(CurrentOpportunity)

				Case "CustomField7".ToUpper, "OPPORTUNITY.CustomField7".ToUpper
					ReturnValue = GetOpportunityFieldDescriptorByANYMutable(HostFramework, "User7").GetValue(CurrentOpportunity)

				Case "CustomField8".ToUpper, "OPPORTUNITY.CustomField8".ToUpper
					ReturnValue = GetOpportunityFieldDescriptorByANYMutable(HostFramework, "User8").GetValue(CurrentOpportunity)

				Case "DaysOpen".ToUpper, "OPPORTUNITY.DaysOpen".ToUpper
					ReturnValue = GetOpportunityFieldDescriptorByANYMutable(HostFramework, "DaysOpen").GetValue(CurrentOpportunity)

				Case "EstimatedCloseDate".ToUpper, "OPPORTUNITY.EstimatedCloseDate".ToUpper
					ReturnValue = GetOpportunityFieldDescriptorByANYMutable(HostFramework, "EstimatedCloseDate").GetValue(CurrentOpportunity)

				Case "EditDate".ToUpper, "OPPORTUNITY.EditDate".ToUpper
					ReturnValue = GetOpportunityFieldDescriptorByANYMutable(HostFramework, "EditDate").GetValue(CurrentOpportunity).ToShortDateString

				Case "GrossMargin".ToUpper, "OPPORTUNITY.GrossMargin".ToUpper
					' Gross margin amount is stored in the GROSSMARGINAMT field and formatted as
					' currency like Amount.
					ReturnValue = DirectCast(GetOpportunityFieldDescriptorByANYMutable(HostFramework, "GROSSMARGINAMT").GetValue(CurrentOpportunity), Decimal).ToString("c")

				Case "GrossMarginPercentage".ToUpper, "OPPORTUNITY.GrossMarginPercentage".ToUpper
					' Reads the GrossMargin property directly rather than through a descriptor.
					' The "p" format multiplies by 100, so a stored 0.25 shows as 25 percent, with
					' culture-dependent decimals and spacing.
					ReturnValue = CurrentOpportunity.GrossMargin.ToString("p")

				Case "IsPrivate".ToUpper, "OPPORTUNITY.IsPrivate".ToUpper
					ReturnValue = GetOpportunityFieldDescriptorByANYMutable(HostFramework, "IsPrivate").GetValue(CurrentOpportunity).ToString

				Case "LastEditor".ToUpper, "OPPORTUNITY.LastEditor".ToUpper
				Case "LastModified".ToUpper, "OPPORTUNITY.LastModified".ToUpper
				Case "LastEditor".ToUpper, "OPPORTUNITY.LastEditor".ToUpper
				Case "ManagerName".ToUpper, "OPPORTUNITY.ManagerName".ToUpper

				Case "Name".ToUpper, "OPPORTUNITY.Name".ToUpper, "OPPORTUNITY.OpportunityName".ToUpper
					ReturnValue = GetOpportunityFieldDescriptorByANYMutable(HostFramework, "Name").GetValue(CurrentOpportunity).ToString

				Case "OpenDate".ToUpper, "OPPORTUNITY.OpenDate".ToUpper
					ReturnValue = GetOpportunityFieldDescriptorByANYMutable(HostFramework, "OpenDate").GetValue(CurrentOpportunity).ToShortDateString

				Case "Probability".ToUpper, "OPPORTUNITY.Probability".ToUpper
					' Probability comes from PROBABILITYPCT and is returned as plain text, not as
					' a percentage.
					ReturnValue = GetOpportunityFieldDescriptorByANYMutable(HostFramework, "PROBABILITYPCT").GetValue(CurrentOpportunity).ToString

				Case "ProcessName".ToUpper, "OPPORTUNITY.ProcessName".ToUpper
				Case "ProductNames".ToUpper, "OPPORTUNITY.ProductNames".ToUpper

				Case "Reason".ToUpper, "OPPORTUNITY.Reason".ToUpper
					ReturnValue = GetOpportunityFieldDescriptorByANYMutable(HostFramework, "Reason").GetValue(CurrentOpportunity).ToString

				Case "RecordCreator".ToUpper, "OPPORTUNITY.RecordCreator".ToUpper, "CreatorName".ToUpper, "OPPORTUNITY.CreatorName".ToUpper
				Case "RecordManager".ToUpper, "OPPORTUNITY.RecordManager".ToUpper, "ManagerName".ToUpper, "OPPORTUNITY.ManagerName".ToUpper

				' Ship-to names map to the same contact fields as the bill-to names, so
				' Shipto_City and Billto_City give the same text for one contact.
				Case "Shipto_Contact".ToUpper
					ReturnValue = GetValueExtendedField(HostFramework, "Contact", cContact)

				Case "Shipto_Company".ToUpper
					ReturnValue = GetValueExtendedField(HostFramework, "Company", cContact)

				Case "Shipto_Address1".ToUpper
					ReturnValue = GetValueExtendedField(HostFramework, "BUSINESS_LINE1", cContact)

				Case "Shipto_Address2".ToUpper
					ReturnValue = GetValueExtendedField(HostFramework, "BUSINESS_LINE2", cContact)

				Case "Shipto_City".ToUpper
					ReturnValue = GetValueExtendedField(HostFramework, "BUSINESS_CITY", cContact)

				Case "Shipto_State".ToUpper
					ReturnValue = GetValueExtendedField(HostFramework, "BUSINESS_STATE", cContact)

				Case "Shipto_PostalCode".ToUpper
					ReturnValue = GetValueExtendedField(HostFramework, "BUSINESS_POSTALCODE", cContact)

				Case "Shipto_Country".ToUpper
					ReturnValue = GetValueExtendedField(HostFramework, "BUSINESS_COUNTRYNAME", cContact)

				Case "Shipto_Email".ToUpper
					ReturnValue = GetValueExtendedField(HostFramework, "BUSINESS_EMAIL", cContact)

				Case "Shipto_Phone".ToUpper
					ReturnValue = GetValueExtendedField(HostFramework, "BUSINESS_PHONE", cContact)

				Case "Shipto_Fax".ToUpper
					ReturnValue = GetValueExtendedField(HostFramework, "FAX_PHONE", cContact)

				Case "Source".ToUpper, "OPPORTUNITY.Source".ToUpper
					ReturnValue = GetOpportunityFieldDescriptorByANYMutable(HostFramework, "Source").GetValue(CurrentOpportunity).ToString

				Case "Stage".ToUpper, "OPPORTUNITY.Stage".ToUpper
					' The stage value is read late-bound through its Name member, so the stage's
					' name is returned rather than the object's ToString.
					ReturnValue = GetOpportunityFieldDescriptorByANYMutable(HostFramework, "Stage").GetValue(CurrentOpportunity).Name.ToString

				Case "Status".ToUpper, "OPPORTUNITY.Status".ToUpper
					' Status arrives as a numeric code; its string form decides the word shown
					' below.
					ReturnValue = GetOpportunityFieldDescriptorByANYMutable(HostFramework, "Status").GetValue(CurrentOpportunity).ToString
					Dim ActivityCourse As String = String.Empty
					' Codes "0" to "3" become words, so "3" gives "Won"; any other text is kept
					' unchanged because ActivityCourse stays empty.
					Select Case ReturnValue
						Case "0" : ActivityCourse = "Inactive"
						Case "1" : ActivityCourse = "Lost"
						Case "2" : ActivityCourse = "Open"
						Case "3" : ActivityCourse = "Won"
					End Select
					If ActivityCourse <> String.Empty Then ReturnValue = ActivityCourse

				Case "Total".ToUpper, "OPPORTUNITY.Total".ToUpper
					ReturnValue = DirectCast(GetOpportunityFieldDescriptorByANYMutable(HostFramework, "Total").GetValue(CurrentOpportunity), Decimal).ToString("c")

				Case "SubTotal".ToUpper, "OPPORTUNITY.SubTotal".ToUpper
					' Explicitly empty, so SubTotal and TotalCost always return
					' sEmptyReturnStringValue.
					ReturnValue = String.Empty

				Case "TotalCost".ToUpper, "OPPORTUNITY.TotalCost".ToUpper
					ReturnValue = String.Empty

				Case "WeightedTotal".ToUpper, "OPPORTUNITY.WeightedTotal".ToUpper
					' Weighted total is stored in the WEIGHTEDAMT field and formatted as currency.
					ReturnValue = DirectCast(GetOpportunityFieldDescriptorByANYMutable(HostFramework, "WEIGHTEDAMT").GetValue(CurrentOpportunity), Decimal).ToString("c")

				Case "OpportunityID".ToUpper, "OPPORTUNITY.OpportunityID".ToUpper
					' The ID is read through the MutableEntity base type and returned in its
					' ToString form.
					Dim thing As MutableEntities.MutableEntity = CurrentOpportunity
					ReturnValue = thing.ID.ToString

				Case Else
					' The fallback has its own Try, so an unknown or unreadable field yields
					' sEmptyReturnStringValue instead of reaching the outer Catch.
					Try
						' The lookup uses the caller's original PropertyName, not the upper-cased
						' form used for the Case matching.
						Dim ThisFieldName As MutableEntities.MutableEntityFieldDescriptor = GetOpportunityFieldDescriptorByANYMutable(HostFramework, PropertyName)
						' With no descriptor, ReturnValue stays empty and becomes
						' sEmptyReturnStringValue further down.
						If Not ThisFieldName Is Nothing Then

							' Formatting follows the field's data type: Value and Rate become
							' currency, Date a short date, DateTime a short date and short time,
							' Time a short time, and anything else plain ToString.
							Select Case ThisFieldName.ACTFieldType
								Case Act.Framework.Database.FieldDataType.Value 'Value
									ReturnValue = DirectCast(ThisFieldName.GetValue(CurrentOpportunity), Decimal).ToString("c")

								Case Act.Framework.Database.FieldDataType.Rate 'Money/Rate
									ReturnValue = DirectCast(ThisFieldName.GetValue(CurrentOpportunity), Decimal).ToString("c")

								Case Act.Framework.Database.FieldDataType.Date 'date
									Dim dtValue As Date = DirectCast(ThisFieldName.GetValue(CurrentOpportunity), Date)
									ReturnValue = dtValue.ToShortDateString

								Case Act.Framework.Database.FieldDataType.DateTime 'DateTime
									Dim dtValue As Date = DirectCast(ThisFieldName.GetValue(CurrentOpportunity), Date)
									' Date and time parts are joined with one space; the time part
									' reads the value a second time through late binding.
									ReturnValue = dtValue.ToShortDateString + " " + ThisFieldName.GetValue(CurrentOpportunity).ToSHortTimeString

								Case Act.Framework.Database.FieldDataType.Time 'Time
									Dim dtValue As Date = DirectCast(ThisFieldName.GetValue(CurrentOpportunity), Date)
									ReturnValue = dtValue.ToShortTimeString

								Case Else
									' A Nothing value throws on ToString here and is caught,
									' returning the default string.
									ReturnValue = ThisFieldName.GetValue(CurrentOpportunity).ToString
							End Select

						End If
					Catch ex As Exception
						ReturnValue = sEmptyReturnStringValue
					End Try

			End Select

			' Applies the caller's default to every empty result, whether a branch set nothing,
			' set String.Empty, or the fallback found no field.
			If ReturnValue = String.Empty Then ReturnValue = sEmptyReturnStringValue

			Return ReturnValue
		Catch ex As Exception
			' Every exception from the body, whatever its cause, is replaced by ACTObjectIsNull
			' with this fixed message, and the original exception is not attached.
			Throw New ExceptionCustom.ACTObjectIsNull("ACT object is null.")
		End Try
	End Function

#End Region

End Class
