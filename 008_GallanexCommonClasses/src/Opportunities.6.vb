' Turns one named field of an opportunity, or for bill-to and ship-to names a field of a contact,
' into display text. A single shared function matches the requested name without regard to case,
' and many names also accept an "OPPORTUNITY." prefix. It reads the value through an opportunity
' field descriptor lookup or an extended contact field lookup, then formats money, dates,
' percentages and status codes. Money uses a format string kept in a preferences object, which is
' seeded with "c" when blank. Blank results become a caller-supplied placeholder, and any failure
' outside the final fallback branch surfaces as ACTObjectIsNull.
Imports Act.Framework

Imports Act.Framework.Documents
Imports Act.Framework.Toolkit.ExceptionManagement
Imports Gallanex.Common.DocEngine
Imports Act.Framework.MutableEntities

Imports Gallanex.Common.Classes.ExceptionCustom


Partial Public Class Opportunities


    ''' <summary>
    ''' Returns the formatted text for PropertyName. cContact is read only by the Billto_ and
    ''' Shipto_ names. Preferences is typed Object, so its GetValue and SetValue calls are
    ''' late-bound. sEmptyReturnStringValue replaces any blank result and is also what a failing
    ''' lookup in the Case Else branch yields.
    ''' </summary>
    Public Shared Function GetValueMutable(ByVal HostFramework As ActFramework, ByVal PropertyName As String, ByVal CurrentOpportunity As Act.Framework.Opportunities.Opportunity, ByVal cContact As Act.Framework.Contacts.Contact, ByVal sEmptyReturnStringValue As String, ByVal Preferences As Object) As String

        Dim Format As String


        Try

            ' The exception raised here is caught by the outer Catch below and replaced by a new
            ' ACTObjectIsNull with the generic message, so callers never see this specific text.
            If (CurrentOpportunity Is Nothing) Then
                Throw New Gallanex.Common.Classes.ExceptionCustom.ACTObjectIsNull("ACT Opportunity object is null.")
            End If

            ' A Nothing from GetValue also counts as blank here, because VB string comparison
            ' treats Nothing as equal to String.Empty. Writing "c" back to the preferences means
            ' later calls find a stored format and skip this default.
            Format = Preferences.GetValue("Total.FormatString")
            If Format = String.Empty Then
                Preferences.SetValue("Total.FormatString", "c")
                Format = "c"
            End If

            Dim OpportunityGetValueReturnString As String
            OpportunityGetValueReturnString = ""

            ' Both the input and each Case label are upper-cased, so matching ignores case. For
            ' example, "opportunity.amount" matches "OPPORTUNITY.AMOUNT". Select Case runs only
            ' the first Case that matches, so the order of labels decides which branch handles a
            ' name listed more than once.
            Select Case PropertyName.ToUpper
                Case "ActualCloseDate".ToUpper, "OPPORTUNITY.ActualCloseDate".ToUpper
                    ' GetValue returns Object, so ToShortDateString is late-bound. An empty
                    ' date value leaves the text empty.
                    Dim oActualCloseDate As Object = GetOpportunityFieldDescriptorByANYMutable(HostFramework, "ActualCloseDate").GetValue(CurrentOpportunity)
                    If oActualCloseDate IsNot Nothing Then OpportunityGetValueReturnString = oActualCloseDate.ToShortDateString
                Case "Amount".ToUpper, "OPPORTUNITY.Amount".ToUpper
                    ' Tries the stored format first. If that format string is invalid, the Catch
                    ' formats the same value again as currency "c". With Format "N2", an amount of
                    ' 1234.5 gives "1,234.50" under a US culture. A value that cannot become
                    ' Decimal fails in both attempts and ends at the outer Catch.
                    Try
                        OpportunityGetValueReturnString = CType(GetOpportunityFieldDescriptorByANYMutable(HostFramework, "TOTALEXTENDEDAMT").GetValue(CurrentOpportunity), Decimal).ToString(Format)
                    Catch ex As Exception
                        OpportunityGetValueReturnString = CType(GetOpportunityFieldDescriptorByANYMutable(HostFramework, "TOTALEXTENDEDAMT").GetValue(CurrentOpportunity), Decimal).ToString("c")
                    End Try

                Case "Associates".ToUpper, "OPPORTUNITY.Associates".ToUpper
                Case "Billto_Contact".ToUpper
                    ' Bill-to names read the contact's extended fields by name. The Shipto_ cases
                    ' below use the same field names, so a bill-to and ship-to pair always produce
                    ' the same text.
                    OpportunityGetValueReturnString = GetValueExtendedField(HostFramework, "Contact", cContact)
                Case "Billto_Company".ToUpper
                    OpportunityGetValueReturnString = GetValueExtendedField(HostFramework, "Company", cContact)
                Case "Billto_Address1".ToUpper
                    OpportunityGetValueReturnString = GetValueExtendedField(HostFramework, "BUSINESS_LINE1", cContact)
                Case "Billto_Address2".ToUpper
                    OpportunityGetValueReturnString = GetValueExtendedField(HostFramework, "BUSINESS_LINE2", cContact)
                Case "Billto_City".ToUpper
                    OpportunityGetValueReturnString = GetValueExtendedField(HostFramework, "BUSINESS_CITY", cContact)
                Case "Billto_State".ToUpper
                    OpportunityGetValueReturnString = GetValueExtendedField(HostFramework, "BUSINESS_STATE", cContact)
                Case "Billto_PostalCode".ToUpper
                    OpportunityGetValueReturnString = GetValueExtendedField(HostFramework, "BUSINESS_POSTALCODE", cContact)
                Case "Billto_Country".ToUpper
                    OpportunityGetValueReturnString = GetValueExtendedField(HostFramework, "BUSINESS_COUNTRYNAME", cContact)
                Case "Billto_Email".ToUpper
                    OpportunityGetValueReturnString = GetValueExtendedField(HostFramework, "BUSINESS_EMAIL", cContact)
                Case "Billto_Phone".ToUpper
                    OpportunityGetValueReturnString = GetValueExtendedField(HostFramework, "BUSINESS_PHONE", cContact)
                Case "Billto_Fax".ToUpper
                    OpportunityGetValueReturnString = GetValueExtendedField(HostFramework, "FAX_PHONE", cContact)
                Case "Competitor".ToUpper
                    ' The Object from GetValue is converted to String implicitly. A Nothing value
                    ' therefore gives an empty string, which the check after the Select turns into
                    ' the placeholder.
                    OpportunityGetValueReturnString = GetOpportunityFieldDescriptorByANYMutable(HostFramework, "Competitor").GetValue(CurrentOpportunity)
                Case "CompanyName".ToUpper, "OPPORTUNITY.CompanyName".ToUpper
                Case "ContactName".ToUpper
                Case "OPPORTUNITY.Contacts".ToUpper
                Case "CreateDate".ToUpper, "OPPORTUNITY.Created".ToUpper, "OPPORTUNITY.CreateDate".ToUpper
                    ' Uses VB's default Date-to-String conversion rather than ToShortDateString,
                    ' so the text can include a time part, unlike OpenDate and EditDate.
                    OpportunityGetValueReturnString = GetOpportunityFieldDescriptorByANYMutable(HostFramework, "CreateDate").GetValue(CurrentOpportunity)
                Case "CreatorName".ToUpper, "OPPORTUNITY.CreatorName".ToUpper
                Case "CustomField1".ToUpper, "OPPORTUNITY.CustomField1".ToUpper
                    ' CustomField1 through CustomField8 read the opportunity fields User1 through
                    ' User8 in the same order.
                    OpportunityGetValueReturnString = GetOpportunityFieldDescriptorByANYMutable(HostFramework, "User1").GetValue(CurrentOpportunity)
                Case "CustomField2".ToUpper, "OPPORTUNITY.CustomField2".ToUpper
                    OpportunityGetValueReturnString = GetOpportunityFieldDescriptorByANYMutable(HostFramework, "User2").GetValue(CurrentOpportunity)
                Case "CustomField3".ToUpper, "OPPORTUNITY.CustomField3".ToUpper
                    OpportunityGetValueReturnString = GetOpportunityFieldDescriptorByANYMutable(HostFramework, "User3").GetValue(CurrentOpportunity)
                Case "CustomField4".ToUpper, "OPPORTUNITY.CustomField4".ToUpper
                    OpportunityGetValueReturnString = GetOpportunityFieldDescriptorByANYMutable(HostFramework, "User4").GetValue(CurrentOpportunity)
                Case "CustomField5".ToUpper, "OPPORTUNITY.CustomField5".ToUpper
                    OpportunityGetValueReturnString = GetOpportunityFieldDescriptorByANYMutable(HostFramework, "User5").GetValue(CurrentOpportunity)
                Case "CustomField6".ToUpper, "OPPORTUNITY.CustomField6".ToUpper
                    OpportunityGetValueReturnString = GetOpportunityFieldDescriptorByANYMutable(HostFramework, "User6").GetValue(CurrentOpportunity)
                Case "CustomField7".ToUpper, "OPPORTUNITY.CustomField7".ToUpper
                    OpportunityGetValueReturnString = GetOpportunityFieldDescriptorByANYMutable(HostFramework, "User7").GetValue(CurrentOpportunity)
                Case "CustomField8".ToUpper, "OPPORTUNITY.CustomField8".ToUpper
                    OpportunityGetValueReturnString = GetOpportunityFieldDescriptorByANYMutable(HostFramework, "User8").GetValue(CurrentOpportunity)
                Case "DaysOpen".ToUpper, "OPPORTUNITY.DaysOpen".ToUpper
                    OpportunityGetValueReturnString = (GetOpportunityFieldDescriptorByANYMutable(HostFramework, "DaysOpen").GetValue(CurrentOpportunity))
                Case "EstimatedCloseDate".ToUpper, "OPPORTUNITY.EstimatedCloseDate".ToUpper
                    OpportunityGetValueReturnString = (GetOpportunityFieldDescriptorByANYMutable(HostFramework, "EstimatedCloseDate").GetValue(CurrentOpportunity))
                Case "EditDate".ToUpper, "OPPORTUNITY.EditDate".ToUpper
                    ' ToShortDateString is called late-bound on the returned Object. A missing
                    ' value makes the call fail, and the failure reaches the outer Catch. The same
                    ' holds for the other cases below that call a member directly on GetValue's
                    ' result.
                    OpportunityGetValueReturnString = GetOpportunityFieldDescriptorByANYMutable(HostFramework, "EditDate").GetValue(CurrentOpportunity).ToShortDateString
                Case "GrossMargin".ToUpper, "OPPORTUNITY.GrossMargin".ToUpper
                    Try
                        OpportunityGetValueReturnString = CType(GetOpportunityFieldDescriptorByANYMutable(HostFramework, "GROSSMARGINAMT").GetValue(CurrentOpportunity), Decimal).ToString(Format)
                    Catch ex As Exception
                        OpportunityGetValueReturnString = CType(GetOpportunityFieldDescriptorByANYMutable(HostFramework, "GROSSMARGINAMT").GetValue(CurrentOpportunity), Decimal).ToString("c")
                    End Try

                Case "GrossMarginPercentage".ToUpper, "OPPORTUNITY.GrossMarginPercentage".ToUpper
                    ' Reads the GrossMargin property of the opportunity directly instead of using
                    ' a field descriptor. The "p" format multiplies by 100, so 0.25 prints as
                    ' 25.00 with a percent sign placed by the current culture.
                    OpportunityGetValueReturnString = CurrentOpportunity.GrossMargin.ToString("p")
                Case "IsPrivate".ToUpper, "OPPORTUNITY.IsPrivate".ToUpper
                    OpportunityGetValueReturnString = (GetOpportunityFieldDescriptorByANYMutable(HostFramework, "IsPrivate").GetValue(CurrentOpportunity)).ToString
                Case "LastEditor".ToUpper, "OPPORTUNITY.LastEditor".ToUpper
                Case "LastModified".ToUpper, "OPPORTUNITY.LastModified".ToUpper
                Case "LastEditor".ToUpper, "OPPORTUNITY.LastEditor".ToUpper
                Case "ManagerName".ToUpper, "OPPORTUNITY.ManagerName".ToUpper
                Case "Name".ToUpper, "OPPORTUNITY.Name".ToUpper, "OPPORTUNITY.OpportunityName".ToUpper
                    OpportunityGetValueReturnString = GetOpportunityFieldDescriptorByANYMutable(HostFramework, "Name").GetValue(CurrentOpportunity).ToString
                Case "OpenDate".ToUpper, "OPPORTUNITY.OpenDate".ToUpper
                    OpportunityGetValueReturnString = GetOpportunityFieldDescriptorByANYMutable(HostFramework, "OpenDate").GetValue(CurrentOpportunity).ToShortDateString
                Case "Probability".ToUpper, "OPPORTUNITY.Probability".ToUpper
                    ' Prints the stored PROBABILITYPCT value as a plain number, without any
                    ' percent formatting.
                    OpportunityGetValueReturnString = GetOpportunityFieldDescriptorByANYMutable(HostFramework, "PROBABILITYPCT").GetValue(CurrentOpportunity).ToString
                Case "ProcessName".ToUpper, "OPPORTUNITY.ProcessName".ToUpper
                Case "ProductNames".ToUpper, "OPPORTUNITY.ProductNames".ToUpper
                Case "Reason".ToUpper, "OPPORTUNITY.Reason".ToUpper
                    OpportunityGetValueReturnString = GetOpportunityFieldDescriptorByANYMutable(HostFramework, "Reason").GetValue(CurrentOpportunity).ToString
                Case "CreatorName".ToUpper, "OPPORTUNITY.CreatorName".ToUpper, "RecordCreator".ToUpper, "OPPORTUNITY.RecordCreator".ToUpper
                Case "ManagerName".ToUpper, "OPPORTUNITY.ManagerName".ToUpper, "RecordManager".ToUpper, "OPPORTUNITY.RecordManager".ToUpper

                Case "Shipto_Contact".ToUpper
                    OpportunityGetValueReturnString = GetValueExtendedField(HostFramework, "Contact", cContact)
                Case "Shipto_Company".ToUpper
                    OpportunityGetValueReturnString = GetValueExtendedField(HostFramework, "Company", cContact)
                Case "Shipto_Address1".ToUpper
                    OpportunityGetValueReturnString = GetValueExtendedField(HostFramework, "BUSINESS_LINE1", cContact)
                Case "Shipto_Address2".ToUpper
                    OpportunityGetValueReturnString = GetValueExtendedField(HostFramework, "BUSINESS_LINE2", cContact)
                Case "Shipto_City".ToUpper
                    OpportunityGetValueReturnString = GetValueExtendedField(HostFramework, "BUSINESS_CITY", cContact)
                Case "Shipto_State".ToUpper
                    OpportunityGetValueReturnString = GetValueExtendedField(HostFramework, "BUSINESS_STATE", cContact)
                Case "Shipto_PostalCode".ToUpper
                    OpportunityGetValueReturnString = GetValueExtendedField(HostFramework, "BUSINESS_POSTALCODE", cContact)
                Case "Shipto_Country".ToUpper
                    OpportunityGetValueReturnString = GetValueExtendedField(HostFramework, "BUSINESS_COUNTRYNAME", cContact)
                Case "Shipto_Email".ToUpper
                    OpportunityGetValueReturnString = GetValueExtendedField(HostFramework, "BUSINESS_EMAIL", cContact)
                Case "Shipto_Phone".ToUpper
                    OpportunityGetValueReturnString = GetValueExtendedField(HostFramework, "BUSINESS_PHONE", cContact)
                Case "Shipto_Fax".ToUpper
                    OpportunityGetValueReturnString = GetValueExtendedField(HostFramework, "FAX_PHONE", cContact)
                Case "Source".ToUpper, "Opportunity.Source".ToUpper
                    OpportunityGetValueReturnString = GetOpportunityFieldDescriptorByANYMutable(HostFramework, "Source").GetValue(CurrentOpportunity).ToString
                Case "Stage".ToUpper, "OPPORTUNITY.Stage".ToUpper
                    ' The stored stage value is an object, and its Name member is read late-bound
                    ' to get readable text.
                    OpportunityGetValueReturnString = GetOpportunityFieldDescriptorByANYMutable(HostFramework, "Stage").GetValue(CurrentOpportunity).Name.ToString
                Case "Status".ToUpper, "OPPORTUNITY.Status".ToUpper
                    ' The status value is first printed as text, then mapped below when it is a
                    ' digit code.
                    OpportunityGetValueReturnString = GetOpportunityFieldDescriptorByANYMutable(HostFramework, "Status").GetValue(CurrentOpportunity).ToString

                    Dim sStatusString As String
                    sStatusString = String.Empty
                    ' Maps digit codes to words. For example, "2" becomes "Open". Any other text,
                    ' such as "5", keeps its printed form because sStatusString stays empty.
                    Select Case OpportunityGetValueReturnString
                        Case "0"
                            sStatusString = "Inactive"
                        Case "1"
                            sStatusString = "Lost"
                        Case "2"
                            sStatusString = "Open"
                        Case "3"
                            sStatusString = "Won"
                    End Select
                    If sStatusString <> String.Empty Then OpportunityGetValueReturnString = sStatusString

                Case "Total".ToUpper, "OPPORTUNITY.Total".ToUpper
                    Try
                        OpportunityGetValueReturnString = CType(GetOpportunityFieldDescriptorByANYMutable(HostFramework, "Total").GetValue(CurrentOpportunity), Decimal).ToString(Format)
                    Catch ex As Exception
                        OpportunityGetValueReturnString = CType(GetOpportunityFieldDescriptorByANYMutable(HostFramework, "Total").GetValue(CurrentOpportunity), Decimal).ToString("c")
                    End Try

                Case "SubTotal".ToUpper, "OPPORTUNITY.SubTotal".ToUpper
                    ' SubTotal and TotalCost always produce an empty string, so they come back as
                    ' the caller's placeholder.
                    OpportunityGetValueReturnString = ""
                Case "TotalCost".ToUpper, "OPPORTUNITY.TotalCost".ToUpper
                    OpportunityGetValueReturnString = ""
                Case "WeightedTotal".ToUpper, "OPPORTUNITY.WeightedTotal".ToUpper
                    Try
                        ' Weighted totals come from the WEIGHTEDAMT field. The same stored-format
                        ' attempt and "c" fallback apply here as for Amount and Total.
                        OpportunityGetValueReturnString = CType(GetOpportunityFieldDescriptorByANYMutable(HostFramework, "WEIGHTEDAMT").GetValue(CurrentOpportunity), Decimal).ToString(Format)
                    Catch ex As Exception
                        OpportunityGetValueReturnString = CType(GetOpportunityFieldDescriptorByANYMutable(HostFramework, "WEIGHTEDAMT").GetValue(CurrentOpportunity), Decimal).ToString("c")
                    End Try

                Case "OpportunityID".ToUpper, "OPPORTUNITY.OpportunityID".ToUpper
                    ' The opportunity is cast to MutableEntity so its ID can be read and printed.
                    OpportunityGetValueReturnString = CType(CurrentOpportunity, MutableEntity).ID.ToString

                Case Else

                    Try

                        ' Any unlisted name is passed to the descriptor lookup as given, not
                        ' upper-cased. If no descriptor comes back, the result stays empty and
                        ' becomes the placeholder. Errors here are caught locally and yield the
                        ' placeholder, instead of reaching the outer Catch.
                        Dim fd As MutableEntityFieldDescriptor = GetOpportunityFieldDescriptorByANYMutable(HostFramework, PropertyName)
                        If Not fd Is Nothing Then

                            ' Chooses the output format from the field's declared data type rather
                            ' than from the runtime type of its value.
                            Select Case fd.ACTFieldType


                                Case Act.Framework.Database.FieldDataType.Decimal

                                    Try
                                        ' Decimal fields follow the same rule as the named money
                                        ' cases: the stored format first, then currency "c" if
                                        ' that format is rejected.
                                        OpportunityGetValueReturnString = (CType(fd.GetValue(CurrentOpportunity), Decimal)).ToString(Format)
                                    Catch ex As Exception
                                        OpportunityGetValueReturnString = (CType(fd.GetValue(CurrentOpportunity), Decimal)).ToString("c")
                                    End Try


                                ' Integer fields are converted to Decimal and printed as plain
                                ' numbers. A value of 5 prints as 5.
                                Case Act.Framework.Database.FieldDataType.Int

                                    OpportunityGetValueReturnString = (CType(fd.GetValue(CurrentOpportunity), Decimal)).ToString()

                                Case Act.Framework.Database.FieldDataType.Date
                                    ' Date fields show only the short date, so any time part is
                                    ' dropped.
                                    OpportunityGetValueReturnString = (CType((fd.GetValue(CurrentOpportunity)), Date)).ToShortDateString

                                Case Act.Framework.Database.FieldDataType.DateTime
                                    ' DateTime fields read the value twice and join the short date
                                    ' and the short time with one space. The time half is a
                                    ' late-bound call on the raw Object.
                                    OpportunityGetValueReturnString = (CType((fd.GetValue(CurrentOpportunity)), Date).ToShortDateString + " " + fd.GetValue(CurrentOpportunity).ToSHortTimeString)

                                Case Act.Framework.Database.FieldDataType.Time
                                    ' Time fields keep only the short time portion of the stored
                                    ' Date.
                                    OpportunityGetValueReturnString = (CType((fd.GetValue(CurrentOpportunity)), Date).ToShortTimeString)
                                Case Else
                                    ' Other field types use the value's own ToString. A Nothing
                                    ' value throws here, and the local Catch returns the
                                    ' placeholder.
                                    OpportunityGetValueReturnString = (fd.GetValue(CurrentOpportunity)).ToString
                            End Select
                        End If

                    Catch ex As Exception
                        OpportunityGetValueReturnString = sEmptyReturnStringValue
                    End Try

            End Select

            ' A Nothing result also counts as empty here, under VB string comparison. This covers
            ' every case that left the result blank, including explicit empty assignments.
            If OpportunityGetValueReturnString = String.Empty Then OpportunityGetValueReturnString = sEmptyReturnStringValue

            Return OpportunityGetValueReturnString

        Catch ex As Exception
            ' Wraps every exception not handled above, including the null-opportunity check and
            ' conversion failures in named cases, into ACTObjectIsNull with a generic message. The
            ' original exception is not attached to it.
            Throw New Gallanex.Common.Classes.ExceptionCustom.ACTObjectIsNull("ACT object is null.")
        End Try

    End Function

End Class
