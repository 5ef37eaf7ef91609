' Builds the list of merge fields an opportunity template can use. Each entry is an
' ObjectMergeField holding a column key, a display label, a column name, a tag such as
' "OPP:Amount" or "OPP_LI:Price", an alias and an object type. GetOpportunityMergeFields picks its
' source by the database schema version: newer schemas are read from the framework's field
' descriptors for opportunities and their product line items, and older ones get a fixed
' hand-written list. Opportunity entries carry "OBJ:Opportunity" and line-item entries
' "OBJ:OpportunityLineItem", which keeps entries with the same key apart. The single-argument
' GetOpportunityLineItemsMergeFields forwards to a two-argument overload with False, and both
' methods rethrow any error to the caller.
Imports Act.Shared
Imports System.Data.SqlClient
Imports Act.Framework
Imports Gallanex.Common.Classes.Objects
Imports Act.Framework.Objects
Imports Act.Framework.MutableEntities
Imports Act.Framework.CustomEntities
Imports Act.Framework.Opportunities

Partial Public Class Opportunities

    ''' <summary>
    ''' Returns an ArrayList of ObjectMergeField. lShowColumnNames only changes labels in the
    ''' descriptor branch; the fixed-list branch ignores it. ACTFM must already give access to its
    ''' database, because the database's SchemaVersion is read before anything else.
    ''' </summary>
    Public Shared Function GetOpportunityMergeFields(ByVal lShowColumnNames As Boolean, ByVal ACTFM As ActFramework) As ArrayList
        Try
            ' Declared as Object, so every Add below is bound at run time, and the value is
            ' converted to ArrayList when it is returned.
            Dim FieldList As Object = New ArrayList
            If New Version(ACTFM.ActDatabase.SchemaVersion) > New Version(12, 0, 0, 0) Then
                ' Opportunities is cast to MutableEntityManager to reach its field descriptors; a
                ' failed cast here also propagates to the caller. Entries are added in the order
                ' the descriptors come back.
                For Each oField As Act.Framework.MutableEntities.MutableEntityFieldDescriptor In DirectCast(ACTFM.Opportunities, MutableEntityManager).GetFieldDescriptors
                    ' Descriptors without a display name are skipped, so no entry gets a missing
                    ' label or an "OPP:" tag built from one.
                    If oField.DisplayName IsNot Nothing Then
                        If lShowColumnNames Then
                            ' With column names shown, the label becomes e.g. "Amount
                            ' [TBL_OPPORTUNITY.AMOUNT]". As in the branch below, the fourth
                            ' argument here is the DisplayName with the "OPP:" prefix.
                            FieldList.Add(New ObjectMergeField(oField.ColumnName, oField.DisplayName + " [" & oField.TableName & "." & oField.ColumnName & "]", oField.ColumnName, "OPP:" + oField.DisplayName, IIf(oField.Alias = Nothing, oField.DisplayName, oField.Alias), "OBJ:Opportunity"))
                        Else
                            ' The alias falls back to DisplayName when Alias is Nothing. In VB an
                            ' empty string also compares equal to Nothing, so a blank alias falls
                            ' back too. IIf evaluates both branches and returns Object.
                            FieldList.Add(New ObjectMergeField(oField.ColumnName, oField.DisplayName, oField.ColumnName, "OPP:" + oField.DisplayName, IIf(oField.Alias = Nothing, oField.DisplayName, oField.Alias), "OBJ:Opportunity"))
                        End If
                    End If
                Next

                ' Line-item fields come from the product manager's opportunity-product
                ' descriptors. They are appended after all opportunity fields, with no DisplayName
                ' check.
                For Each oField As Act.Framework.MutableEntities.MutableEntityFieldDescriptor In DirectCast(ACTFM.Products.OpportunityProductManager, CustomEntityManager(Of OpportunityProduct)).GetMutableEntityFieldDescriptors()
                    ' Unlike opportunity fields, the tag and alias use ColumnName. For example, a
                    ' column PRICE displayed as "Price" gives the label "Line Item: Price", the
                    ' tag "OPP_LI:PRICE" and the alias "PRICE". lShowColumnNames does not change
                    ' these labels.
                    FieldList.Add(New ObjectMergeField(oField.ColumnName, "Line Item: " & oField.DisplayName, oField.ColumnName, "OPP_LI:" & oField.ColumnName, oField.ColumnName, "OBJ:OpportunityLineItem"))
                Next
            Else

                ' In the fixed list for older schemas, the first and third arguments are the
                ' column name, the fourth is usually "OPP:" plus that name, and no alias is given.
                FieldList.Add(New ObjectMergeField("Amount", "Amount", "Amount", "OPP:Amount", Nothing, "OBJ:Opportunity"))
                FieldList.Add(New ObjectMergeField("Associates", "Associates", "Associates", "OPP:Associates", Nothing, "OBJ:Opportunity"))
                FieldList.Add(New ObjectMergeField("Billto_Contact", "Bill to: Contact", "Billto_Contact", "OPP:Billto_Contact", Nothing, "OBJ:Opportunity"))
                FieldList.Add(New ObjectMergeField("Billto_Company", "Bill to: Company", "Billto_Company", "OPP:Billto_Company", Nothing, "OBJ:Opportunity"))
                FieldList.Add(New ObjectMergeField("Billto_Address1", "Bill to: Address 1", "Billto_Address1", "OPP:Billto_Address1", Nothing, "OBJ:Opportunity"))
                FieldList.Add(New ObjectMergeField("Billto_Address2", "Bill to: Address 2", "Billto_Address2", "OPP:Billto_Address2", Nothing, "OBJ:Opportunity"))
                FieldList.Add(New ObjectMergeField("Billto_City", "Bill to: City", "Billto_City", "OPP:Billto_City", Nothing, "OBJ:Opportunity"))
                FieldList.Add(New ObjectMergeField("Billto_State", "Bill to: State", "Billto_State", "OPP:Billto_State", Nothing, "OBJ:Opportunity"))
                FieldList.Add(New ObjectMergeField("Billto_PostalCode", "Bill to: Postal Code", "Billto_PostalCode", "OPP:Billto_PostalCode", Nothing, "OBJ:Opportunity"))
                FieldList.Add(New ObjectMergeField("Billto_Country", "Bill to: Country", "Billto_Country", "OPP:Billto_Country", Nothing, "OBJ:Opportunity"))
                FieldList.Add(New ObjectMergeField("Billto_Email", "Bill to: Email", "Billto_Email", "OPP:Billto_Email", Nothing, "OBJ:Opportunity"))
                FieldList.Add(New ObjectMergeField("Billto_Phone", "Bill to: Phone", "Billto_Phone", "OPP:Billto_Phone", Nothing, "OBJ:Opportunity"))
                FieldList.Add(New ObjectMergeField("Billto_Fax", "Bill to: Fax", "Billto_Fax", "OPP:Billto_Fax", Nothing, "OBJ:Opportunity"))
                FieldList.Add(New ObjectMergeField("CompanyName", "Company Name", "CompanyName", "OPP:CompanyName", Nothing, "OBJ:Opportunity"))
                FieldList.Add(New ObjectMergeField("Competitor", "Competitor", "Competitor", "OPP:Competitor", Nothing, "OBJ:Opportunity"))
                FieldList.Add(New ObjectMergeField("ContactName", "Contact Name", "ContactName", "OPP:ContactName", Nothing, "OBJ:Opportunity"))
                FieldList.Add(New ObjectMergeField("CreateDate", "Created Date", "CreateDate", "OPP:CreateDate", Nothing, "OBJ:Opportunity"))
                FieldList.Add(New ObjectMergeField("CreatorName", "Creator Name", "CreatorName", "OPP:CreatorName", Nothing, "OBJ:Opportunity"))
                FieldList.Add(New ObjectMergeField("CustomField9", "Custom Field 9", "CustomField9", "OPP:CustomField9", Nothing, "OBJ:Opportunity"))
                FieldList.Add(New ObjectMergeField("CustomField10", "Custom Field 10", "CustomField10", "OPP:CustomField10", Nothing, "OBJ:Opportunity"))
                FieldList.Add(New ObjectMergeField("CustomField11", "Custom Field 11", "CustomField11", "OPP:CustomField11", Nothing, "OBJ:Opportunity"))
                FieldList.Add(New ObjectMergeField("CustomField12", "Custom Field 12", "CustomField12", "OPP:CustomField12", Nothing, "OBJ:Opportunity"))
                FieldList.Add(New ObjectMergeField("CustomField13", "Custom Field 13", "CustomField13", "OPP:CustomField13", Nothing, "OBJ:Opportunity"))
                FieldList.Add(New ObjectMergeField("CustomField14", "Custom Field 14", "CustomField14", "OPP:CustomField14", Nothing, "OBJ:Opportunity"))
                FieldList.Add(New ObjectMergeField("CustomField15", "Custom Field 15", "CustomField15", "OPP:CustomField15", Nothing, "OBJ:Opportunity"))
                FieldList.Add(New ObjectMergeField("CustomField16", "Custom Field 16", "CustomField16", "OPP:CustomField16", Nothing, "OBJ:Opportunity"))
                FieldList.Add(New ObjectMergeField("DaysOpen", "Days Open", "DaysOpen", "OPP:DaysOpen", Nothing, "OBJ:Opportunity"))
                FieldList.Add(New ObjectMergeField("ActualCloseDate", "Date: Close Date - Actual", "ActualCloseDate", "OPP:ActualCloseDate", Nothing, "OBJ:Opportunity"))
                FieldList.Add(New ObjectMergeField("EstimatedCloseDate", "Date: Close Date - Estimated", "EstimatedCloseDate", "OPP:EstimatedCloseDate", Nothing, "OBJ:Opportunity"))
                FieldList.Add(New ObjectMergeField("EditDate", "Date: Edited", "EditDate", "OPP:EditDate", Nothing, "OBJ:Opportunity"))
                FieldList.Add(New ObjectMergeField("LastModified", "Date: Modified", "LastModified", "OPP:LastModified", Nothing, "OBJ:Opportunity"))
                FieldList.Add(New ObjectMergeField("OpenDate", "Date: Opened", "OpenDate", "OPP:OpenDate", Nothing, "OBJ:Opportunity"))
                ' Here the tag follows the label "Details/Notes" rather than the column name
                ' Details.
                FieldList.Add(New ObjectMergeField("Details", "Details/Notes", "Details", "OPP:Details/Notes", Nothing, "OBJ:Opportunity"))
                FieldList.Add(New ObjectMergeField("IsPrivate", "Is Private", "IsPrivate", "OPP:IsPrivate", Nothing, "OBJ:Opportunity"))
                FieldList.Add(New ObjectMergeField("LastEditor", "Last Editor", "LastEditor", "OPP:LastEditor", Nothing, "OBJ:Opportunity"))

                'There is a dedicated object for opportunity line items
                FieldList.Add(New ObjectMergeField("Cost", "Line Item: Cost", "Cost", "OPP_LI:Cost", Nothing, "OBJ:OpportunityLineItem"))
                FieldList.Add(New ObjectMergeField("Discount", "Line Item: Discount", "Discount", "OPP_LI:Discount", Nothing, "OBJ:OpportunityLineItem"))
                FieldList.Add(New ObjectMergeField("Adj Price", "Line Item: AdjPrice", "AdjPrice", "OPP_LI:AdjPrice", Nothing, "OBJ:OpportunityLineItem"))
                FieldList.Add(New ObjectMergeField("ItemNumber", "Line Item: ItemNumber (SKU)", "ItemNumber", "OPP_LI:ItemNumber(SKU)", Nothing, "OBJ:OpportunityLineItem"))
                ' The key "Name" also appears for the opportunity itself further down, as "Total"
                ' does. The first argument is not unique in this list; only the tag prefix and the
                ' object type tell each pair apart.
                FieldList.Add(New ObjectMergeField("Name", "Line Item: Name", "Name", "OPP_LI:Name", Nothing, "OBJ:OpportunityLineItem"))
                FieldList.Add(New ObjectMergeField("Position", "Line Item: Position", "Position", "OPP_LI:Position", Nothing, "OBJ:OpportunityLineItem"))
                FieldList.Add(New ObjectMergeField("Price", "Line Item: Price", "Price", "OPP_LI:Price", Nothing, "OBJ:OpportunityLineItem"))
                FieldList.Add(New ObjectMergeField("Quantity", "Line Item: Quantity", "Quantity", "OPP_LI:Quantity", Nothing, "OBJ:OpportunityLineItem"))
                FieldList.Add(New ObjectMergeField("Total", "Line Item: Total", "Total", "OPP_LI:Total", Nothing, "OBJ:OpportunityLineItem"))


                ' Opportunity fields resume after the line-item block. List order follows these
                ' Add calls, so the line-item entries sit between LastEditor and ManagerName.
                FieldList.Add(New ObjectMergeField("ManagerName", "Manager Name", "ManagerName", "OPP:ManagerName", Nothing, "OBJ:Opportunity"))
                FieldList.Add(New ObjectMergeField("Name", "Name Opportunity", "Name", "OPP:Name", Nothing, "OBJ:Opportunity"))
                FieldList.Add(New ObjectMergeField("Probability", "Probability", "Probability", "OPP:Probability", Nothing, "OBJ:Opportunity"))
                FieldList.Add(New ObjectMergeField("ProcessName", "Process Name", "ProcessName", "OPP:ProcessName", Nothing, "OBJ:Opportunity"))
                FieldList.Add(New ObjectMergeField("ProductNames", "Product Names", "ProductNames", "OPP:ProductNames", Nothing, "OBJ:Opportunity"))
                FieldList.Add(New ObjectMergeField("Reason", "Reason", "Reason", "OPP:Reason", Nothing, "OBJ:Opportunity"))
                FieldList.Add(New ObjectMergeField("RecordCreator", "Record Creator", "RecordCreator", "OPP:RecordCreator", Nothing, "OBJ:Opportunity"))
                FieldList.Add(New ObjectMergeField("RecordManager", "Record Manager", "RecordManager", "OPP:RecordManager", Nothing, "OBJ:Opportunity"))
                FieldList.Add(New ObjectMergeField("Shipto_Contact", "Ship to: Contact", "Shipto_Contact", "OPP:Shipto_Contact", Nothing, "OBJ:Opportunity"))
                FieldList.Add(New ObjectMergeField("Shipto_Company ", "Ship to: Company", "Shipto_Company", "OPP:Shipto_Company", Nothing, "OBJ:Opportunity"))
                FieldList.Add(New ObjectMergeField("Shipto_Address1", "Ship to: Address 1", "Shipto_Address1", "OPP:Shipto_Address1", Nothing, "OBJ:Opportunity"))
                FieldList.Add(New ObjectMergeField("Shipto_Address2", "Ship to: Address 2", "Shipto_Address2", "OPP:Shipto_Address2", Nothing, "OBJ:Opportunity"))
                FieldList.Add(New ObjectMergeField("Shipto_City", "Ship to: City", "Shipto_City", "OPP:Shipto_City", Nothing, "OBJ:Opportunity"))
                FieldList.Add(New ObjectMergeField("Shipto_State", "Ship to: State", "Shipto_State", "OPP:Shipto_State", Nothing, "OBJ:Opportunity"))
                FieldList.Add(New ObjectMergeField("Shipto_PostalCode", "Ship to: Postal Code", "Shipto_PostalCode", "OPP:Shipto_PostalCode", Nothing, "OBJ:Opportunity"))
                FieldList.Add(New ObjectMergeField("Shipto_Country", "Ship to: Country", "Shipto_Country", "OPP:Shipto_Country", Nothing, "OBJ:Opportunity"))
                FieldList.Add(New ObjectMergeField("Shipto_Email", "Ship to: Email", "Shipto_Email", "OPP:Shipto_Email", Nothing, "OBJ:Opportunity"))
                FieldList.Add(New ObjectMergeField("Shipto_Phone", "Ship to: Phone", "Shipto_Phone", "OPP:Shipto_Phone", Nothing, "OBJ:Opportunity"))
                FieldList.Add(New ObjectMergeField("Shipto_Fax", "Ship to: Fax", "Shipto_Fax", "OPP:Shipto_Fax", Nothing, "OBJ:Opportunity"))
                FieldList.Add(New ObjectMergeField("Source", "Source", "Source", "OPP:Source", Nothing, "OBJ:Opportunity"))
                FieldList.Add(New ObjectMergeField("Stage", "Stage", "Stage", "OPP:Stage", Nothing, "OBJ:Opportunity"))
                FieldList.Add(New ObjectMergeField("Status", "Status", "Status", "OPP:Status", Nothing, "OBJ:Opportunity"))

                ' Money totals close the fixed list. Each is an opportunity-level field, separate
                ' from the line-item Total above.
                FieldList.Add(New ObjectMergeField("TotalCost", "Total Cost", "TotalCost", "OPP:TotalCost", Nothing, "OBJ:Opportunity"))
                FieldList.Add(New ObjectMergeField("Tax", "Tax", "Tax", "OPP:Tax", Nothing, "OBJ:Opportunity"))
                FieldList.Add(New ObjectMergeField("Subtotal", "Subtotal", "Subtotal", "OPP:Subtotal", Nothing, "OBJ:Opportunity"))
                FieldList.Add(New ObjectMergeField("Shipping", "Shipping", "Shipping", "OPP:Shipping", Nothing, "OBJ:Opportunity"))
                FieldList.Add(New ObjectMergeField("Total", "Total", "Total", "OPP:Total", Nothing, "OBJ:Opportunity"))
                FieldList.Add(New ObjectMergeField("WeightedTotal", "Weighted Total", "WeightedTotal", "OPP:WeightedTotal", Nothing, "OBJ:Opportunity"))
            End If
            ' Both branches reach this return. A newer schema whose managers return no descriptors
            ' yields an empty list rather than falling back to the fixed one.
            Return FieldList
        Catch ex As Exception
            ' Any failure, such as the version parse, the cast or a framework call, is rethrown to
            ' the caller, so no partly built list is returned.
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Convenience entry that fixes the leading Boolean argument to False. The result is the
    ''' single ArrayList of merge fields.
    ''' </summary>
    Public Shared Function GetOpportunityLineItemsMergeFields(ByVal HostFramework As Act.Framework.ActFramework) As Collections.ArrayList
        Try
            ' Passes False as the first argument to the two-argument overload of this same name,
            ' not to GetOpportunityMergeFields.
            Return GetOpportunityLineItemsMergeFields(False, HostFramework)
        Catch ex As Exception
            ' Exceptions from the overload reach the caller with their original type.
            Throw ex
        End Try
    End Function

End Class
