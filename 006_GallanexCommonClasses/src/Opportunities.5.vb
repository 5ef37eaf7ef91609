' Turns a property name into a display value for one Act opportunity. Most fields are read through
' the field descriptors that GetOpportunityFieldDescriptorByANYMutable returns. Bill-to and
' ship-to fields come from a separate contact through GetValueExtendedField. Currency, date and
' date-time format strings are read from a late-bound Preferences object first, and any that are
' blank are written back with defaults, so later calls see them. A case-insensitive Select Case
' maps known names, with or without an OPPORTUNITY. prefix, onto specific fields and formats; any
' other name is looked up as a field and formatted by its Act field type. Results left unset fall
' back to the caller's empty-value string, and any failure that is not caught locally surfaces as
' ACTObjectIsNull.
Imports Act.Framework.Contacts
Imports Act.Framework.Opportunities
Imports Act.Shared
Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.Framework.Database

Partial Public Class Opportunities

    ''' <summary>
    ''' Returns Object rather than String because image fields are passed back as the raw stored
    ''' value. Preferences is typed Object, so its GetValue and SetValue calls are late-bound, which
    ''' needs Option Strict Off. cContact is only read by the Billto_ and Shipto_ cases.
    ''' sEmptyReturnStringValue is what the caller gets when nothing was resolved.
    ''' </summary>
    Public Shared Function GetValueMutable(ByVal HostFramework As Act.Framework.ActFramework, ByVal [PropertyName] As String, _
                                            ByVal CurrentOpportunity As Act.Framework.Opportunities.Opportunity, _
                                            ByVal cContact As Act.Framework.Contacts.Contact, _
                                            ByVal sEmptyReturnStringValue As String, _
                                            ByVal Preferences As Object) As Object
        ' Every exception that reaches this outer handler, including the one thrown just below, is
        ' replaced by a new ACTObjectIsNull with a fixed message.
        Try

            ' The null check comes before any preference is read, so a missing opportunity leaves
            ' Preferences untouched.
            If CurrentOpportunity Is Nothing Then Throw New Gallanex.Common.Classes.ExceptionCustom.ACTObjectIsNull("ACT Opportunity object is null.")


            ' In VB a Nothing string compares equal to String.Empty, so a missing preference is
            ' treated the same as a blank one and gets the default written back.
            Dim sDecimalFormatString As String = Preferences.GetValue("Total.FormatString")
            ' "c" is the standard .NET currency format. For example, 1234.5 renders as $1,234.50
            ' under en-US and with other symbols and separators under other cultures.
            If sDecimalFormatString = String.Empty Then
                Preferences.SetValue("Total.FormatString", "c")
                sDecimalFormatString = "c"
            End If

            ' The date preference is a composite format with a {0} placeholder, used through
            ' String.Format. It is not a bare format string like the decimal one.
            Dim dateformatstring As String = Preferences.GetValue("FieldDataType.Date")
            If dateformatstring = String.Empty Then
                Preferences.SetValue("FieldDataType.Date", "{0:d}")
                dateformatstring = "{0:d}"
            End If

            ' The date-time default is also "{0:d}", the short date pattern, so DateTime fields
            ' lose their time part unless a preference supplies a format that includes one.
            Dim datetimeformatstring As String = Preferences.GetValue("FieldDataType.DateTime")
            If datetimeformatstring = String.Empty Then
                Preferences.SetValue("FieldDataType.DateTime", "{0:d}")
                datetimeformatstring = "{0:d}"
            End If

            ' Branches that assign nothing leave this as Nothing, which the final check turns into
            ' sEmptyReturnStringValue.
            Dim objValue As Object = Nothing

            ' Both the incoming name and each Case literal are upper-cased, so matching ignores
            ' case. A Nothing PropertyName makes ToUpper throw, and the outer handler reports it
            ' as ACTObjectIsNull.
            Select Case [PropertyName].ToUpper

                Case "ActualCloseDate".ToUpper, "OPPORTUNITY.ActualCloseDate".ToUpper
                    ' ToShortDateString is late-bound on the Object that GetValue returns. If the
                    ' value is not a DateTime (for example Nothing), the call throws and the
                    ' handler stores the raw value instead.
                    Try
                        objValue = Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, "ActualCloseDate").GetValue(CurrentOpportunity).ToShortDateString
                    Catch ex As Exception
                        objValue = Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, "ActualCloseDate").GetValue(CurrentOpportunity)
                    End Try
                    ' The short date text is parsed back with Convert.ToDateTime and reformatted
                    ' with the date preference. If parsing or formatting fails, the value from the
                    ' step above is kept.
                    Try
                        If objValue IsNot Nothing Then objValue = String.Format(dateformatstring, Convert.ToDateTime(objValue))
                    Catch ex As Exception
                    End Try

                ' Amount reads the TOTALEXTENDEDAMT field. CDec converts any numeric or
                ' numeric-string value.
                Case "Amount".ToUpper, "OPPORTUNITY.Amount".ToUpper
                    Try
                        objValue = CDec(Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, "TOTALEXTENDEDAMT").GetValue(CurrentOpportunity)).ToString(sDecimalFormatString)
                    Catch ex As Exception
                        objValue = CDec(Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, "TOTALEXTENDEDAMT").GetValue(CurrentOpportunity)).ToString("c")
                    End Try

                ' This and the other Case labels with no statements (such as CompanyName,
                ' ContactName, LastEditor, ManagerName, ProcessName and ProductNames) match but
                ' assign nothing. Those names therefore always return sEmptyReturnStringValue.
                Case "Associates".ToUpper, "OPPORTUNITY.Associates".ToUpper

                Case "Billto_Contact".ToUpper
                    ' The bill-to values are read from cContact, not from the opportunity. Each
                    ' label is mapped to a contact field name such as Company or BUSINESS_LINE1.
                    objValue = Gallanex.Common.Classes.Opportunities.GetValueExtendedField(HostFramework, "Contact", cContact)

                Case "Billto_Company".ToUpper
                    objValue = Gallanex.Common.Classes.Opportunities.GetValueExtendedField(HostFramework, "Company", cContact)

                Case "Billto_Address1".ToUpper
                    objValue = Gallanex.Common.Classes.Opportunities.GetValueExtendedField(HostFramework, "BUSINESS_LINE1", cContact)

                Case "Billto_Address2".ToUpper
                    objValue = Gallanex.Common.Classes.Opportunities.GetValueExtendedField(HostFramework, "BUSINESS_LINE2", cContact)

                Case "Billto_City".ToUpper
                    objValue = Gallanex.Common.Classes.Opportunities.GetValueExtendedField(HostFramework, "BUSINESS_CITY", cContact)

                Case "Billto_State".ToUpper
                    objValue = Gallanex.Common.Classes.Opportunities.GetValueExtendedField(HostFramework, "BUSINESS_STATE", cContact)

                Case "Billto_PostalCode".ToUpper
                    objValue = Gallanex.Common.Classes.Opportunities.GetValueExtendedField(HostFramework, "BUSINESS_POSTALCODE", cContact)

                Case "Billto_Country".ToUpper
                    objValue = Gallanex.Common.Classes.Opportunities.GetValueExtendedField(HostFramework, "BUSINESS_COUNTRYNAME", cContact)

                Case "Billto_Email".ToUpper
                    objValue = Gallanex.Common.Classes.Opportunities.GetValueExtendedField(HostFramework, "BUSINESS_EMAIL", cContact)

                Case "Billto_Phone".ToUpper
                    objValue = Gallanex.Common.Classes.Opportunities.GetValueExtendedField(HostFramework, "BUSINESS_PHONE", cContact)

                Case "Billto_Fax".ToUpper
                    objValue = Gallanex.Common.Classes.Opportunities.GetValueExtendedField(HostFramework, "FAX_PHONE", cContact)

                Case "Competitor".ToUpper
                    ' Values read without a trailing ToString are returned as whatever object the
                    ' descriptor yields.
                    objValue = Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, "Competitor").GetValue(CurrentOpportunity)

                Case "CompanyName".ToUpper, "OPPORTUNITY.CompanyName".ToUpper
                Case "ContactName".ToUpper
                Case "OPPORTUNITY.Contacts".ToUpper

                ' Three names lead here. Unlike ActualCloseDate there is no ToShortDateString
                ' step: the raw value goes straight to Convert.ToDateTime and the date preference.
                Case "CreateDate".ToUpper, "OPPORTUNITY.Created".ToUpper, "OPPORTUNITY.CreateDate".ToUpper
                    objValue = Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, "CreateDate").GetValue(CurrentOpportunity)
                    Try
                        If objValue IsNot Nothing Then objValue = String.Format(dateformatstring, Convert.ToDateTime(objValue))
                    Catch ex As Exception
                    End Try

                Case "CreatorName".ToUpper, "OPPORTUNITY.CreatorName".ToUpper
                ' CustomField1 to CustomField8 map one-to-one onto the User1 to User8 fields and
                ' are returned unformatted.
                Case "CustomField1".ToUpper, "OPPORTUNITY.CustomField1".ToUpper
                    objValue = Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, "User1").GetValue(CurrentOpportunity)

                Case "CustomField2".ToUpper, "OPPORTUNITY.CustomField2".ToUpper
                    objValue = Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, "User2").GetValue(CurrentOpportunity)

                Case "CustomField3".ToUpper, "OPPORTUNITY.CustomField3".ToUpper
                    objValue = Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, "User3").GetValue(CurrentOpportunity)

                Case "CustomField4".ToUpper, "OPPORTUNITY.CustomField4".ToUpper
                    objValue = Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, "User4").GetValue(CurrentOpportunity)

                Case "CustomField5".ToUpper, "OPPORTUNITY.CustomField5".ToUpper
                    objValue = Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, "User5").GetValue(CurrentOpportunity)

                Case "CustomField6".ToUpper, "OPPORTUNITY.CustomField6".ToUpper
                    objValue = Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, "User6").GetValue(CurrentOpportunity)

                Case "CustomField7".ToUpper, "OPPORTUNITY.CustomField7".ToUpper
                    objValue = Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, "User7").GetValue(CurrentOpportunity)


                Case "CustomField8".ToUpper, "OPPORTUNITY.CustomField8".ToUpper
                    objValue = Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, "User8").GetValue(CurrentOpportunity)

                Case "DaysOpen".ToUpper, "OPPORTUNITY.DaysOpen".ToUpper
                    objValue = Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, "DaysOpen").GetValue(CurrentOpportunity)

                ' EstimatedCloseDate is returned as the raw stored value, without the date
                ' preference that the other date cases apply.
                Case "EstimatedCloseDate".ToUpper, "OPPORTUNITY.EstimatedCloseDate".ToUpper
                    objValue = Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, "EstimatedCloseDate").GetValue(CurrentOpportunity)

                ' EditDate uses the same two-stage conversion as ActualCloseDate: short date text
                ' first, then a reparse through the date preference.
                Case "EditDate".ToUpper, "OPPORTUNITY.EditDate".ToUpper
                    Try
                        objValue = Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, "EditDate").GetValue(CurrentOpportunity).ToShortDateString
                    Catch ex As Exception
                        objValue = Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, "EditDate").GetValue(CurrentOpportunity)
                    End Try
                    Try
                        If objValue IsNot Nothing Then objValue = String.Format(dateformatstring, Convert.ToDateTime(objValue))
                    Catch ex As Exception
                    End Try

                ' GrossMargin reads GROSSMARGINAMT and formats it as currency, with the same "c"
                ' retry as Amount.
                Case "GrossMargin".ToUpper, "OPPORTUNITY.GrossMargin".ToUpper
                    Try
                        objValue = CDec(Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, "GROSSMARGINAMT").GetValue(CurrentOpportunity)).ToString(sDecimalFormatString)
                    Catch ex As Exception
                        objValue = CDec(Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, "GROSSMARGINAMT").GetValue(CurrentOpportunity)).ToString("c")
                    End Try

                Case "GrossMarginPercentage".ToUpper, "OPPORTUNITY.GrossMarginPercentage".ToUpper
                    ' The "p" format multiplies by 100 and appends a percent sign. A GrossMargin
                    ' of 0.25 renders as 25.00 % or similar, depending on culture.
                    objValue = CurrentOpportunity.GrossMargin.ToString("p")

                Case "IsPrivate".ToUpper, "OPPORTUNITY.IsPrivate".ToUpper
                    objValue = Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, "IsPrivate").GetValue(CurrentOpportunity).ToString

                Case "LastEditor".ToUpper, "OPPORTUNITY.LastEditor".ToUpper
                Case "LastModified".ToUpper, "OPPORTUNITY.LastModified".ToUpper
                Case "LastEditor".ToUpper, "OPPORTUNITY.LastEditor".ToUpper
                Case "ManagerName".ToUpper, "OPPORTUNITY.ManagerName".ToUpper
                ' Both Name and OpportunityName (with the prefix) resolve to the Name field,
                ' returned as text.
                Case "Name".ToUpper, "OPPORTUNITY.Name".ToUpper, "OPPORTUNITY.OpportunityName".ToUpper
                    objValue = Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, "Name").GetValue(CurrentOpportunity).ToString

                ' OpenDate follows the same short-date-then-reformat path as ActualCloseDate.
                Case "OpenDate".ToUpper, "OPPORTUNITY.OpenDate".ToUpper
                    Try
                        objValue = Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, "OpenDate").GetValue(CurrentOpportunity).ToShortDateString
                    Catch ex As Exception
                        objValue = Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, "OpenDate").GetValue(CurrentOpportunity)
                    End Try
                    Try
                        If objValue IsNot Nothing Then objValue = String.Format(dateformatstring, Convert.ToDateTime(objValue))
                    Catch ex As Exception
                    End Try

                Case "Probability".ToUpper, "OPPORTUNITY.Probability".ToUpper
                    ' Probability is returned as the plain text of PROBABILITYPCT, with no percent
                    ' formatting.
                    objValue = Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, "PROBABILITYPCT").GetValue(CurrentOpportunity).ToString

                Case "ProcessName".ToUpper, "OPPORTUNITY.ProcessName".ToUpper
                Case "ProductNames".ToUpper, "OPPORTUNITY.ProductNames".ToUpper
                Case "Reason".ToUpper, "OPPORTUNITY.Reason".ToUpper
                    objValue = Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, "Reason").GetValue(CurrentOpportunity).ToString

                ' RecordCreator and RecordManager resolve to nothing as well, so they return
                ' sEmptyReturnStringValue.
                Case "RecordCreator".ToUpper, "OPPORTUNITY.RecordCreator".ToUpper, "CreatorName".ToUpper, "OPPORTUNITY.CreatorName".ToUpper
                Case "RecordManager".ToUpper, "OPPORTUNITY.RecordManager".ToUpper, "ManagerName".ToUpper, "OPPORTUNITY.ManagerName".ToUpper
                ' The ship-to cases read exactly the same cContact fields as the bill-to cases.
                ' For a given contact, Shipto_City and Billto_City return the same value.
                Case "Shipto_Contact".ToUpper
                    objValue = Gallanex.Common.Classes.Opportunities.GetValueExtendedField(HostFramework, "Contact", cContact)

                Case "Shipto_Company".ToUpper
                    objValue = Gallanex.Common.Classes.Opportunities.GetValueExtendedField(HostFramework, "Company", cContact)

                Case "Shipto_Address1".ToUpper
                    objValue = Gallanex.Common.Classes.Opportunities.GetValueExtendedField(HostFramework, "BUSINESS_LINE1", cContact)

                Case "Shipto_Address2".ToUpper
                    objValue = Gallanex.Common.Classes.Opportunities.GetValueExtendedField(HostFramework, "BUSINESS_LINE2", cContact)

                Case "Shipto_City".ToUpper
                    objValue = Gallanex.Common.Classes.Opportunities.GetValueExtendedField(HostFramework, "BUSINESS_CITY", cContact)

                Case "Shipto_State".ToUpper
                    objValue = Gallanex.Common.Classes.Opportunities.GetValueExtendedField(HostFramework, "BUSINESS_STATE", cContact)

                Case "Shipto_PostalCode".ToUpper
                    objValue = Gallanex.Common.Classes.Opportunities.GetValueExtendedField(HostFramework, "BUSINESS_POSTALCODE", cContact)

                Case "Shipto_Country".ToUpper
                    objValue = Gallanex.Common.Classes.Opportunities.GetValueExtendedField(HostFramework, "BUSINESS_COUNTRYNAME", cContact)


                Case "Shipto_Email".ToUpper
                    objValue = Gallanex.Common.Classes.Opportunities.GetValueExtendedField(HostFramework, "BUSINESS_EMAIL", cContact)

                Case "Shipto_Phone".ToUpper
                    objValue = Gallanex.Common.Classes.Opportunities.GetValueExtendedField(HostFramework, "BUSINESS_PHONE", cContact)

                Case "Shipto_Fax".ToUpper
                    objValue = Gallanex.Common.Classes.Opportunities.GetValueExtendedField(HostFramework, "FAX_PHONE", cContact)

                Case "Source".ToUpper, "OPPORTUNITY.Source".ToUpper
                    objValue = Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, "Source").GetValue(CurrentOpportunity).ToString

                Case "Stage".ToUpper, "OPPORTUNITY.Stage".ToUpper
                    ' Stage reads Name from the returned stage object through late binding. If the
                    ' stage is Nothing, the call throws and the method ends in ACTObjectIsNull.
                    objValue = Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, "Stage").GetValue(CurrentOpportunity).Name.ToString

                Case "Status".ToUpper, "OPPORTUNITY.Status".ToUpper
                    ' A Nothing status makes this ToString throw, which the outer handler reports
                    ' as ACTObjectIsNull.
                    objValue = Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, "Status").GetValue(CurrentOpportunity).ToString

                    Dim svalue As String = String.Empty

                    ' Codes 0 to 3 are replaced by their labels. For example, a stored 2 becomes
                    ' Open. Any other text is left unchanged because svalue stays empty.
                    Select Case objValue.ToString
                        Case "0"
                            svalue = "Inactive"
                        Case "1"
                            svalue = "Lost"
                        Case "2"
                            svalue = "Open"
                        Case "3"
                            svalue = "Won"
                    End Select
                    If svalue <> String.Empty Then objValue = svalue
                ' Unlike the CDec cases, DirectCast needs a boxed Decimal. A value stored as
                ' another numeric type throws in both attempts and ends in ACTObjectIsNull.
                Case "Total".ToUpper, "OPPORTUNITY.Total".ToUpper 'Total amount
                    Try
                        objValue = DirectCast(Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, "Total").GetValue(CurrentOpportunity), Decimal).ToString(sDecimalFormatString)
                    Catch ex As Exception
                        objValue = DirectCast(Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, "Total").GetValue(CurrentOpportunity), Decimal).ToString("c")
                    End Try

                Case "SubTotal".ToUpper, "OPPORTUNITY.SubTotal".ToUpper
                    ' An empty string is not Nothing, so SubTotal and TotalCost return "" even
                    ' when the caller passes a different sEmptyReturnStringValue.
                    objValue = ""

                Case "TotalCost".ToUpper, "OPPORTUNITY.TotalCost".ToUpper
                    objValue = ""

                ' WeightedTotal reads WEIGHTEDAMT with the same currency formatting and "c" retry
                ' as Amount.
                Case "WeightedTotal".ToUpper, "OPPORTUNITY.WeightedTotal".ToUpper
                    Try
                        objValue = CDec(Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, "WEIGHTEDAMT").GetValue(CurrentOpportunity)).ToString(sDecimalFormatString)
                    Catch ex As Exception
                        objValue = CDec(Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, "WEIGHTEDAMT").GetValue(CurrentOpportunity)).ToString("c")
                    End Try


                Case "OpportunityID".ToUpper, "OPPORTUNITY.OpportunityID".ToUpper
                    ' The ID comes from the opportunity viewed as a MutableEntity and is returned
                    ' in its string form.
                    objValue = CType(CurrentOpportunity, Act.Framework.MutableEntities.MutableEntity).ID.ToString
                Case Else
                    Try
                        ' Any unlisted name is passed to the descriptor lookup exactly as given,
                        ' not upper-cased. An exception anywhere in this branch is handled below
                        ' and yields sEmptyReturnStringValue rather than reaching the outer
                        ' handler.
                        Dim oFieldDescriptorMutable As Act.Framework.MutableEntities.MutableEntityFieldDescriptor = Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, [PropertyName])
                        ' If no descriptor is found, objValue stays Nothing and the final check
                        ' returns sEmptyReturnStringValue.
                        If Not oFieldDescriptorMutable Is Nothing Then
                            If oFieldDescriptorMutable.GetValue(CurrentOpportunity) Is Nothing Then
                                ' A field that exists but holds no value returns String.Empty, not
                                ' sEmptyReturnStringValue. Callers can use this to tell an empty
                                ' field from an unknown name.
                                objValue = String.Empty
                            Else
                                ' The field's Act data type chooses the formatting. Each branch
                                ' calls GetValue again instead of reusing the value checked above.
                                Select Case oFieldDescriptorMutable.ACTFieldType
                                    Case Database.FieldDataType.Currency
                                        Try
                                            objValue = DirectCast(oFieldDescriptorMutable.GetValue(CurrentOpportunity), Decimal).ToString(sDecimalFormatString)
                                        Catch ex As Exception
                                            objValue = DirectCast(oFieldDescriptorMutable.GetValue(CurrentOpportunity), Decimal).ToString("c")
                                        End Try

                                    ' Plain decimal fields also use the currency preference, so
                                    ' 12.5 shows as currency text under the default "c".
                                    Case Database.FieldDataType.Decimal
                                        Try
                                            objValue = DirectCast(oFieldDescriptorMutable.GetValue(CurrentOpportunity), Decimal).ToString(sDecimalFormatString)
                                        Catch ex As Exception
                                            objValue = DirectCast(oFieldDescriptorMutable.GetValue(CurrentOpportunity), Decimal).ToString("c")
                                        End Try
                                    Case Database.FieldDataType.Date
                                        ' Date fields get the date preference with no fallback. A
                                        ' bad format or a non-DateTime value goes to the branch
                                        ' handler and returns sEmptyReturnStringValue.
                                        objValue = String.Format(dateformatstring, DirectCast(oFieldDescriptorMutable.GetValue(CurrentOpportunity), DateTime))
                                    Case Database.FieldDataType.DateTime
                                        ' Short date and short time are joined with a space, then
                                        ' parsed back and formatted with the date-time preference.
                                        ' If that fails, the joined text is kept.
                                        objValue = DirectCast(oFieldDescriptorMutable.GetValue(CurrentOpportunity), DateTime).ToShortDateString + " " + oFieldDescriptorMutable.GetValue(CurrentOpportunity).ToSHortTimeString
                                        Try
                                            objValue = String.Format(datetimeformatstring, Convert.ToDateTime(objValue))
                                        Catch ex As Exception
                                        End Try
                                    Case Database.FieldDataType.Time
                                        ' Time fields show only the short time pattern of the
                                        ' stored DateTime.
                                        objValue = DirectCast(oFieldDescriptorMutable.GetValue(CurrentOpportunity), DateTime).ToShortTimeString
                                    Case Database.FieldDataType.Image
                                        ' Image values are returned unchanged for the caller to
                                        ' handle.
                                        objValue = oFieldDescriptorMutable.GetValue(CurrentOpportunity)
                                    Case Else
                                        ' Every other field type is returned as its ToString text.
                                        objValue = oFieldDescriptorMutable.GetValue(CurrentOpportunity).ToString
                                End Select
                            End If
                        End If
                    Catch ex As Exception
                        ' Failures in the generic branch are absorbed here, so unknown or
                        ' unreadable fields do not raise ACTObjectIsNull.
                        objValue = sEmptyReturnStringValue
                    End Try
            End Select

            ' This substitution only applies when no branch assigned a value, including a matched
            ' Select Case branch that assigns nothing.
            If objValue Is Nothing Then objValue = sEmptyReturnStringValue
            Return objValue
        Catch ex As Exception
            ' The original exception is not passed along, so errors from preferences, field
            ' lookups or conversions all look like a null-object error to the caller.
            Throw New ExceptionCustom.ACTObjectIsNull("ACT object is null.")
        End Try
    End Function

End Class
