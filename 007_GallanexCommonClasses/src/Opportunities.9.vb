Imports System.Data.SqlClient

Imports Act.Framework
Imports Act.Framework.ComponentModel
Imports Act.Framework.MutableEntities

Imports Act.Shared
Imports Act.Shared.Providers

Imports Gallanex.Common.Data
Imports Gallanex.Common.Data.Classes
Imports Gallanex.Common.Data.Providers
Imports Gallanex.Common.Classes.Objects

Imports Gallanex.Common.Utilities.Extensions
Imports Gallanex.Common.Utilities.Reflection

Partial Public Class Opportunities

    ''' <summary>
    ''' Method to get all available Opportunity Merge Fields
    ''' </summary>
    ''' <param name="ACTFM">ActFramework Object</param>
    ''' <returns>ArrayList of Available Merge Fields for Opportunity</returns>
    Public Shared Function GetOpportunityMergeFields(lShowColumnNames As Boolean, ByVal ACTFM As ActFramework) As ArrayList
        ' The whole body sits in one Try, so a failure anywhere ends the call with no list
        ' returned. This covers a bad version string, a framework call or a cast.
        Try
            ' arOut keeps entries in the order they are added, and callers receive them in that
            ' same order. In the run-time branch all opportunity fields therefore come before all
            ' line item fields.
            Dim arOut As New ArrayList
            If New Version(ACTFM.ActDatabase.SchemaVersion) > New Version(12, 0, 0, 0) Then
                For Each ciCurrent As DBFieldDescriptor In ACTFM.Opportunities.GetFieldDescriptors()
                    ' Each DBFieldDescriptor is converted to MutableEntityFieldDescriptor here. A
                    ' descriptor that is not of that type makes the conversion throw, which ends
                    ' the whole call rather than skipping the field.
                    Dim oFDCurrent As MutableEntityFieldDescriptor = ciCurrent
                    ' Descriptors with no DisplayName are left out entirely. This check applies
                    ' only to opportunity fields; the line item loop below has no such filter.
                    If oFDCurrent.DisplayName IsNot Nothing Then
                        If lShowColumnNames Then
                            ' With column names shown, the display text adds the table and column.
                            ' For example, DisplayName "Stage", TableName "T" and ColumnName "C"
                            ' give "Stage [T.C]", and the fourth argument is the bare "Stage". The
                            ' fifth argument falls back to DisplayName when Alias is Nothing or an
                            ' empty string, because VB's string = treats Nothing as "".
                            arOut.Add(New ObjectMergeField(oFDCurrent.ColumnName, oFDCurrent.DisplayName & " [" & oFDCurrent.TableName & "." & oFDCurrent.ColumnName & "]", oFDCurrent.ColumnName, oFDCurrent.DisplayName, IIf(oFDCurrent.Alias = Nothing, oFDCurrent.DisplayName, oFDCurrent.Alias), "OBJ:Opportunity"))
                        Else
                            ' Without column names, the display text is the DisplayName alone, and
                            ' the fourth argument gets the "OPP:" prefix. For example, "Stage"
                            ' becomes "OPP:Stage". The alias fallback is the same as in the
                            ' column-name branch.
                            arOut.Add(New ObjectMergeField(oFDCurrent.ColumnName, oFDCurrent.DisplayName, oFDCurrent.ColumnName, "OPP:" & oFDCurrent.DisplayName, IIf(oFDCurrent.Alias = Nothing, oFDCurrent.DisplayName, oFDCurrent.Alias), "OBJ:Opportunity"))
                        End If
                    End If
                Next
                ' Line item fields are added after every opportunity field and are not affected by
                ' lShowColumnNames. Here the fourth argument uses ColumnName with an "OPP_LI:"
                ' prefix, and the fifth argument is ColumnName rather than an alias. So a column
                ' "Price" with display name "Unit Price" gives display text "Line Item: Unit
                ' Price" and key "OPP_LI:Price".
                For Each oFDCurrent As MutableEntityFieldDescriptor In ACTFM.Products.OpportunityProductManager.GetMutableEntityFieldDescriptors()
                    arOut.Add(New ObjectMergeField(oFDCurrent.ColumnName, "Line Item: " & oFDCurrent.DisplayName, oFDCurrent.ColumnName, "OPP_LI:" & oFDCurrent.ColumnName, oFDCurrent.ColumnName, "OBJ:OpportunityLineItem"))
                Next
            Else
                ' Fixed list for schemas at or below 12.0.0.0. Every entry here passes Nothing as
                ' the fifth argument, so unlike the run-time branch there is no alias or
                ' display-name fallback. The first and third arguments repeat the column name, and
                ' the fourth argument carries the "OPP:" or "OPP_LI:" prefix.
                arOut.Add(New ObjectMergeField("Amount", "Amount", "Amount", "OPP:Amount", Nothing, "OBJ:Opportunity"))
                arOut.Add(New ObjectMergeField("Associates", "Associates", "Associates", "OPP:Associates", Nothing, "OBJ:Opportunity"))
                ' The bill-to entries run Contact, Company, Address1/2, City, State, PostalCode,
                ' Country, Email, Phone and Fax. The ship-to block further down mirrors this same
                ' order.
                arOut.Add(New ObjectMergeField("Billto_Contact", "Bill to: Contact", "Billto_Contact", "OPP:Billto_Contact", Nothing, "OBJ:Opportunity"))
                arOut.Add(New ObjectMergeField("Billto_Company", "Bill to: Company", "Billto_Company", "OPP:Billto_Company", Nothing, "OBJ:Opportunity"))
                arOut.Add(New ObjectMergeField("Billto_Address1", "Bill to: Address 1", "Billto_Address1", "OPP:Billto_Address1", Nothing, "OBJ:Opportunity"))
                arOut.Add(New ObjectMergeField("Billto_Address2", "Bill to: Address 2", "Billto_Address2", "OPP:Billto_Address2", Nothing, "OBJ:Opportunity"))
                arOut.Add(New ObjectMergeField("Billto_City", "Bill to: City", "Billto_City", "OPP:Billto_City", Nothing, "OBJ:Opportunity"))
                arOut.Add(New ObjectMergeField("Billto_State", "Bill to: State", "Billto_State", "OPP:Billto_State", Nothing, "OBJ:Opportunity"))
                arOut.Add(New ObjectMergeField("Billto_PostalCode", "Bill to: Postal Code", "Billto_PostalCode", "OPP:Billto_PostalCode", Nothing, "OBJ:Opportunity"))
                arOut.Add(New ObjectMergeField("Billto_Country", "Bill to: Country", "Billto_Country", "OPP:Billto_Country", Nothing, "OBJ:Opportunity"))
                arOut.Add(New ObjectMergeField("Billto_Email", "Bill to: Email", "Billto_Email", "OPP:Billto_Email", Nothing, "OBJ:Opportunity"))
                arOut.Add(New ObjectMergeField("Billto_Phone", "Bill to: Phone", "Billto_Phone", "OPP:Billto_Phone", Nothing, "OBJ:Opportunity"))
                arOut.Add(New ObjectMergeField("Billto_Fax", "Bill to: Fax", "Billto_Fax", "OPP:Billto_Fax", Nothing, "OBJ:Opportunity"))
                arOut.Add(New ObjectMergeField("CompanyName", "Company Name", "CompanyName", "OPP:CompanyName", Nothing, "OBJ:Opportunity"))
                arOut.Add(New ObjectMergeField("Competitor", "Competitor", "Competitor", "OPP:Competitor", Nothing, "OBJ:Opportunity"))
                arOut.Add(New ObjectMergeField("ContactName", "Contact Name", "ContactName", "OPP:ContactName", Nothing, "OBJ:Opportunity"))
                arOut.Add(New ObjectMergeField("CreateDate", "Created Date", "CreateDate", "OPP:CreateDate", Nothing, "OBJ:Opportunity"))
                arOut.Add(New ObjectMergeField("CreatorName", "Creator Name", "CreatorName", "OPP:CreatorName", Nothing, "OBJ:Opportunity"))
                ' The fixed list offers only CustomField9 through CustomField16, eight custom
                ' fields in all.
                arOut.Add(New ObjectMergeField("CustomField9", "Custom Field 9", "CustomField9", "OPP:CustomField9", Nothing, "OBJ:Opportunity"))
                arOut.Add(New ObjectMergeField("CustomField10", "Custom Field 10", "CustomField10", "OPP:CustomField10", Nothing, "OBJ:Opportunity"))
                arOut.Add(New ObjectMergeField("CustomField11", "Custom Field 11", "CustomField11", "OPP:CustomField11", Nothing, "OBJ:Opportunity"))
                arOut.Add(New ObjectMergeField("CustomField12", "Custom Field 12", "CustomField12", "OPP:CustomField12", Nothing, "OBJ:Opportunity"))
                arOut.Add(New ObjectMergeField("CustomField13", "Custom Field 13", "CustomField13", "OPP:CustomField13", Nothing, "OBJ:Opportunity"))
                arOut.Add(New ObjectMergeField("CustomField14", "Custom Field 14", "CustomField14", "OPP:CustomField14", Nothing, "OBJ:Opportunity"))
                arOut.Add(New ObjectMergeField("CustomField15", "Custom Field 15", "CustomField15", "OPP:CustomField15", Nothing, "OBJ:Opportunity"))
                arOut.Add(New ObjectMergeField("CustomField16", "Custom Field 16", "CustomField16", "OPP:CustomField16", Nothing, "OBJ:Opportunity"))
                arOut.Add(New ObjectMergeField("DaysOpen", "Days Open", "DaysOpen", "OPP:DaysOpen", Nothing, "OBJ:Opportunity"))
                ' These entries share the "Date:" display prefix, so they group together in the
                ' visible text. Their keys, though, keep the plain column names.
                arOut.Add(New ObjectMergeField("ActualCloseDate", "Date: Close Date - Actual", "ActualCloseDate", "OPP:ActualCloseDate", Nothing, "OBJ:Opportunity"))
                arOut.Add(New ObjectMergeField("EstimatedCloseDate", "Date: Close Date - Estimated", "EstimatedCloseDate", "OPP:EstimatedCloseDate", Nothing, "OBJ:Opportunity"))
                arOut.Add(New ObjectMergeField("EditDate", "Date: Edited", "EditDate", "OPP:EditDate", Nothing, "OBJ:Opportunity"))
                arOut.Add(New ObjectMergeField("LastModified", "Date: Modified", "LastModified", "OPP:LastModified", Nothing, "OBJ:Opportunity"))
                arOut.Add(New ObjectMergeField("OpenDate", "Date: Opened", "OpenDate", "OPP:OpenDate", Nothing, "OBJ:Opportunity"))
                ' Here the fourth argument differs from the column name: the key is
                ' "OPP:Details/Notes" while the column is "Details". Code that looks fields up by
                ' key must use the full text.
                arOut.Add(New ObjectMergeField("Details", "Details/Notes", "Details", "OPP:Details/Notes", Nothing, "OBJ:Opportunity"))
                arOut.Add(New ObjectMergeField("IsPrivate", "Is Private", "IsPrivate", "OPP:IsPrivate", Nothing, "OBJ:Opportunity"))
                arOut.Add(New ObjectMergeField("LastEditor", "Last Editor", "LastEditor", "OPP:LastEditor", Nothing, "OBJ:Opportunity"))
                ' Line item entries sit in the middle of the opportunity entries in this list.
                ' Only the "OPP_LI:" prefix and the "OBJ:OpportunityLineItem" tag tell them apart
                ' from opportunity fields; their position does not.
                arOut.Add(New ObjectMergeField("Cost", "Line Item: Cost", "Cost", "OPP_LI:Cost", Nothing, "OBJ:OpportunityLineItem"))
                arOut.Add(New ObjectMergeField("Discount", "Line Item: Discount", "Discount", "OPP_LI:Discount", Nothing, "OBJ:OpportunityLineItem"))
                arOut.Add(New ObjectMergeField("Adj Price", "Line Item: AdjPrice", "AdjPrice", "OPP_LI:AdjPrice", Nothing, "OBJ:OpportunityLineItem"))
                arOut.Add(New ObjectMergeField("ItemNumber", "Line Item: ItemNumber (SKU)", "ItemNumber", "OPP_LI:ItemNumber(SKU)", Nothing, "OBJ:OpportunityLineItem"))
                arOut.Add(New ObjectMergeField("Name", "Line Item: Name", "Name", "OPP_LI:Name", Nothing, "OBJ:OpportunityLineItem"))
                arOut.Add(New ObjectMergeField("Position", "Line Item: Position", "Position", "OPP_LI:Position", Nothing, "OBJ:OpportunityLineItem"))
                arOut.Add(New ObjectMergeField("Price", "Line Item: Price", "Price", "OPP_LI:Price", Nothing, "OBJ:OpportunityLineItem"))
                arOut.Add(New ObjectMergeField("Quantity", "Line Item: Quantity", "Quantity", "OPP_LI:Quantity", Nothing, "OBJ:OpportunityLineItem"))
                arOut.Add(New ObjectMergeField("Total", "Line Item: Total", "Total", "OPP_LI:Total", Nothing, "OBJ:OpportunityLineItem"))
                arOut.Add(New ObjectMergeField("ManagerName", "Manager Name", "ManagerName", "OPP:ManagerName", Nothing, "OBJ:Opportunity"))
                ' "Name" is used as the first argument twice, once for the line item and once for
                ' the opportunity. The two entries differ only in display text, key ("OPP_LI:Name"
                ' versus "OPP:Name") and object tag.
                arOut.Add(New ObjectMergeField("Name", "Name Opportunity", "Name", "OPP:Name", Nothing, "OBJ:Opportunity"))
                arOut.Add(New ObjectMergeField("Probability", "Probability", "Probability", "OPP:Probability", Nothing, "OBJ:Opportunity"))
                arOut.Add(New ObjectMergeField("ProcessName", "Process Name", "ProcessName", "OPP:ProcessName", Nothing, "OBJ:Opportunity"))
                arOut.Add(New ObjectMergeField("ProductNames", "Product Names", "ProductNames", "OPP:ProductNames", Nothing, "OBJ:Opportunity"))
                arOut.Add(New ObjectMergeField("Reason", "Reason", "Reason", "OPP:Reason", Nothing, "OBJ:Opportunity"))
                arOut.Add(New ObjectMergeField("RecordCreator", "Record Creator", "RecordCreator", "OPP:RecordCreator", Nothing, "OBJ:Opportunity"))
                arOut.Add(New ObjectMergeField("RecordManager", "Record Manager", "RecordManager", "OPP:RecordManager", Nothing, "OBJ:Opportunity"))
                arOut.Add(New ObjectMergeField("Shipto_Contact", "Ship to: Contact", "Shipto_Contact", "OPP:Shipto_Contact", Nothing, "OBJ:Opportunity"))
                arOut.Add(New ObjectMergeField("Shipto_Company ", "Ship to: Company", "Shipto_Company", "OPP:Shipto_Company", Nothing, "OBJ:Opportunity"))
                arOut.Add(New ObjectMergeField("Shipto_Address1", "Ship to: Address 1", "Shipto_Address1", "OPP:Shipto_Address1", Nothing, "OBJ:Opportunity"))
                arOut.Add(New ObjectMergeField("Shipto_Address2", "Ship to: Address 2", "Shipto_Address2", "OPP:Shipto_Address2", Nothing, "OBJ:Opportunity"))
                arOut.Add(New ObjectMergeField("Shipto_City", "Ship to: City", "Shipto_City", "OPP:Shipto_City", Nothing, "OBJ:Opportunity"))
                arOut.Add(New ObjectMergeField("Shipto_State", "Ship to: State", "Shipto_State", "OPP:Shipto_State", Nothing, "OBJ:Opportunity"))
                arOut.Add(New ObjectMergeField("Shipto_PostalCode", "Ship to: Postal Code", "Shipto_PostalCode", "OPP:Shipto_PostalCode", Nothing, "OBJ:Opportunity"))
                arOut.Add(New ObjectMergeField("Shipto_Country", "Ship to: Country", "Shipto_Country", "OPP:Shipto_Country", Nothing, "OBJ:Opportunity"))
                arOut.Add(New ObjectMergeField("Shipto_Email", "Ship to: Email", "Shipto_Email", "OPP:Shipto_Email", Nothing, "OBJ:Opportunity"))
                arOut.Add(New ObjectMergeField("Shipto_Phone", "Ship to: Phone", "Shipto_Phone", "OPP:Shipto_Phone", Nothing, "OBJ:Opportunity"))
                arOut.Add(New ObjectMergeField("Shipto_Fax", "Ship to: Fax", "Shipto_Fax", "OPP:Shipto_Fax", Nothing, "OBJ:Opportunity"))
                arOut.Add(New ObjectMergeField("Source", "Source", "Source", "OPP:Source", Nothing, "OBJ:Opportunity"))
                arOut.Add(New ObjectMergeField("Stage", "Stage", "Stage", "OPP:Stage", Nothing, "OBJ:Opportunity"))
                arOut.Add(New ObjectMergeField("Status", "Status", "Status", "OPP:Status", Nothing, "OBJ:Opportunity"))
                ' The money totals (TotalCost, Tax, Subtotal, Shipping, Total and WeightedTotal)
                ' are opportunity-level entries. They are separate from the line item Total added
                ' earlier, which is keyed "OPP_LI:Total".
                arOut.Add(New ObjectMergeField("TotalCost", "Total Cost", "TotalCost", "OPP:TotalCost", Nothing, "OBJ:Opportunity"))
                arOut.Add(New ObjectMergeField("Tax", "Tax", "Tax", "OPP:Tax", Nothing, "OBJ:Opportunity"))
                arOut.Add(New ObjectMergeField("Subtotal", "Subtotal", "Subtotal", "OPP:Subtotal", Nothing, "OBJ:Opportunity"))
                arOut.Add(New ObjectMergeField("Shipping", "Shipping", "Shipping", "OPP:Shipping", Nothing, "OBJ:Opportunity"))
                arOut.Add(New ObjectMergeField("Total", "Total", "Total", "OPP:Total", Nothing, "OBJ:Opportunity"))
                arOut.Add(New ObjectMergeField("WeightedTotal", "Weighted Total", "WeightedTotal", "OPP:WeightedTotal", Nothing, "OBJ:Opportunity"))
            End If
            ' Both branches reach this single return with the list they built.
            Return arOut

        Catch Excep As Exception
            ' Every exception caught here is thrown again, so this method never swallows an error
            ' or returns an empty or partial list.
            Throw Excep
        End Try
    End Function

End Class
