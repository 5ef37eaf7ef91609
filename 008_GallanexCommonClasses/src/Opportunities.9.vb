Imports Act.Framework
Imports Act.Framework.ComponentModel
Imports Act.Shared
Imports Act.Framework.Opportunities
Imports Act.Framework.ActStoredProcedure
Imports Act.Framework.CustomEntities

Imports Gallanex.Controls.Windows.Forms
Imports Gallanex.Common.Views
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports Gallanex.UI.Designer
Imports System.ComponentModel
Imports Act.Framework.MutableEntities
Imports OBJ = Gallanex.Common.Classes.Objects

Partial Public Class Opportunities


    ''' <summary>
    ''' Returns a new ArrayList on each call. lShowColumnNames only changes the labels of
    ''' opportunity fields on the descriptor path; the fixed list and the line-item loop ignore it.
    ''' ACTFM and its ActDatabase must be set, because the schema version is read before anything
    ''' else.
    ''' </summary>
    Public Shared Function GetOpportunityMergeFields(ByVal lShowColumnNames As Boolean, ByVal ACTFM As ActFramework) As ArrayList

        Try

            ' Declared As Object, so every Fields.Add below is late bound and resolved at run time
            ' against the ArrayList.
            Dim Fields As Object = New ArrayList

            If New Version(ACTFM.ActDatabase.SchemaVersion) > New Version(12, 0, 0, 0) Then

                ' The cast throws InvalidCastException if the opportunity manager is not a
                ' MutableEntityManager. Entries are added in whatever order GetFieldDescriptors
                ' yields them.
                For Each C As MutableEntityFieldDescriptor In CType(ACTFM.Opportunities, MutableEntityManager).GetFieldDescriptors


                    ' The label and the "OPP:" token are both built from the display name. Without
                    ' this skip, a descriptor with no display name would produce a label like "
                    ' [T.C]" and a bare "OPP:" token, since VB's & treats Nothing as zero-length.
                    If C.DisplayName Is Nothing Then
                        Continue For
                    End If


                    ' With column names shown, the label carries the source after the display
                    ' name, so display "Amount", table "T" and column "C" give "Amount [T.C]".
                    ' Both branches pass the display name with the "OPP:" prefix as the fourth
                    ' argument.
                    If lShowColumnNames Then
                        Fields.Add(New OBJ.ObjectMergeField(C.ColumnName, C.DisplayName & " [" & C.TableName & "." & C.ColumnName & "]", C.ColumnName, "OPP:" & C.DisplayName, IIf(C.Alias = vbNullString, C.DisplayName, C.Alias), "OBJ:Opportunity"))
                    Else
                        ' The fifth argument falls back to the display name when Alias is Nothing
                        ' or zero-length, because VB's = treats both as equal to vbNullString. For
                        ' example, display "Amount" with no alias passes "Amount". IIf evaluates
                        ' both of its branches before choosing one.
                        Fields.Add(New OBJ.ObjectMergeField(C.ColumnName, C.DisplayName, C.ColumnName, "OPP:" & C.DisplayName, IIf(C.Alias = vbNullString, C.DisplayName, C.Alias), "OBJ:Opportunity"))
                    End If
                Next

                ' Line items skip the display-name check and the column-name label variant. The
                ' token and fifth argument use the column name rather than the display name. For
                ' example, column "Qty" with display "Quantity" gives label "Line Item: Quantity"
                ' and token "OPP_LI:Qty". The cast throws if the product manager is not a
                ' CustomEntityManager(Of OpportunityProduct).
                For Each C As MutableEntityFieldDescriptor In CType(ACTFM.Products.OpportunityProductManager, CustomEntityManager(Of OpportunityProduct)).GetMutableEntityFieldDescriptors
                    Fields.Add(New OBJ.ObjectMergeField(C.ColumnName, "Line Item: " & C.DisplayName, C.ColumnName, "OPP_LI:" & C.ColumnName, C.ColumnName, "OBJ:OpportunityLineItem"))
                Next

            Else

                ' On the fixed list, every entry passes Nothing as the fifth argument, so there is
                ' no alias. The list order is the order of these Add calls.
                Fields.Add(New OBJ.ObjectMergeField("Amount", "Amount", "Amount", "OPP:Amount", Nothing, "OBJ:Opportunity"))
                Fields.Add(New OBJ.ObjectMergeField("Associates", "Associates", "Associates", "OPP:Associates", Nothing, "OBJ:Opportunity"))
                Fields.Add(New OBJ.ObjectMergeField("Billto_Contact", "Bill to: Contact", "Billto_Contact", "OPP:Billto_Contact", Nothing, "OBJ:Opportunity"))
                Fields.Add(New OBJ.ObjectMergeField("Billto_Company", "Bill to: Company", "Billto_Company", "OPP:Billto_Company", Nothing, "OBJ:Opportunity"))
                Fields.Add(New OBJ.ObjectMergeField("Billto_Address1", "Bill to: Address 1", "Billto_Address1", "OPP:Billto_Address1", Nothing, "OBJ:Opportunity"))
                Fields.Add(New OBJ.ObjectMergeField("Billto_Address2", "Bill to: Address 2", "Billto_Address2", "OPP:Billto_Address2", Nothing, "OBJ:Opportunity"))
                Fields.Add(New OBJ.ObjectMergeField("Billto_City", "Bill to: City", "Billto_City", "OPP:Billto_City", Nothing, "OBJ:Opportunity"))
                Fields.Add(New OBJ.ObjectMergeField("Billto_State", "Bill to: State", "Billto_State", "OPP:Billto_State", Nothing, "OBJ:Opportunity"))
                Fields.Add(New OBJ.ObjectMergeField("Billto_PostalCode", "Bill to: Postal Code", "Billto_PostalCode", "OPP:Billto_PostalCode", Nothing, "OBJ:Opportunity"))
                Fields.Add(New OBJ.ObjectMergeField("Billto_Country", "Bill to: Country", "Billto_Country", "OPP:Billto_Country", Nothing, "OBJ:Opportunity"))
                Fields.Add(New OBJ.ObjectMergeField("Billto_Email", "Bill to: Email", "Billto_Email", "OPP:Billto_Email", Nothing, "OBJ:Opportunity"))
                Fields.Add(New OBJ.ObjectMergeField("Billto_Phone", "Bill to: Phone", "Billto_Phone", "OPP:Billto_Phone", Nothing, "OBJ:Opportunity"))
                Fields.Add(New OBJ.ObjectMergeField("Billto_Fax", "Bill to: Fax", "Billto_Fax", "OPP:Billto_Fax", Nothing, "OBJ:Opportunity"))
                Fields.Add(New OBJ.ObjectMergeField("CompanyName", "Company Name", "CompanyName", "OPP:CompanyName", Nothing, "OBJ:Opportunity"))
                Fields.Add(New OBJ.ObjectMergeField("Competitor", "Competitor", "Competitor", "OPP:Competitor", Nothing, "OBJ:Opportunity"))
                Fields.Add(New OBJ.ObjectMergeField("ContactName", "Contact Name", "ContactName", "OPP:ContactName", Nothing, "OBJ:Opportunity"))
                Fields.Add(New OBJ.ObjectMergeField("CreateDate", "Created Date", "CreateDate", "OPP:CreateDate", Nothing, "OBJ:Opportunity"))
                Fields.Add(New OBJ.ObjectMergeField("CreatorName", "Creator Name", "CreatorName", "OPP:CreatorName", Nothing, "OBJ:Opportunity"))
                ' The fixed list names custom fields 9 through 16 only.
                Fields.Add(New OBJ.ObjectMergeField("CustomField9", "Custom Field 9", "CustomField9", "OPP:CustomField9", Nothing, "OBJ:Opportunity"))
                Fields.Add(New OBJ.ObjectMergeField("CustomField10", "Custom Field 10", "CustomField10", "OPP:CustomField10", Nothing, "OBJ:Opportunity"))
                Fields.Add(New OBJ.ObjectMergeField("CustomField11", "Custom Field 11", "CustomField11", "OPP:CustomField11", Nothing, "OBJ:Opportunity"))
                Fields.Add(New OBJ.ObjectMergeField("CustomField12", "Custom Field 12", "CustomField12", "OPP:CustomField12", Nothing, "OBJ:Opportunity"))
                Fields.Add(New OBJ.ObjectMergeField("CustomField13", "Custom Field 13", "CustomField13", "OPP:CustomField13", Nothing, "OBJ:Opportunity"))
                Fields.Add(New OBJ.ObjectMergeField("CustomField14", "Custom Field 14", "CustomField14", "OPP:CustomField14", Nothing, "OBJ:Opportunity"))
                Fields.Add(New OBJ.ObjectMergeField("CustomField15", "Custom Field 15", "CustomField15", "OPP:CustomField15", Nothing, "OBJ:Opportunity"))
                Fields.Add(New OBJ.ObjectMergeField("CustomField16", "Custom Field 16", "CustomField16", "OPP:CustomField16", Nothing, "OBJ:Opportunity"))
                Fields.Add(New OBJ.ObjectMergeField("DaysOpen", "Days Open", "DaysOpen", "OPP:DaysOpen", Nothing, "OBJ:Opportunity"))
                Fields.Add(New OBJ.ObjectMergeField("ActualCloseDate", "Date: Close Date - Actual", "ActualCloseDate", "OPP:ActualCloseDate", Nothing, "OBJ:Opportunity"))
                Fields.Add(New OBJ.ObjectMergeField("EstimatedCloseDate", "Date: Close Date - Estimated", "EstimatedCloseDate", "OPP:EstimatedCloseDate", Nothing, "OBJ:Opportunity"))
                Fields.Add(New OBJ.ObjectMergeField("EditDate", "Date: Edited", "EditDate", "OPP:EditDate", Nothing, "OBJ:Opportunity"))
                Fields.Add(New OBJ.ObjectMergeField("LastModified", "Date: Modified", "LastModified", "OPP:LastModified", Nothing, "OBJ:Opportunity"))
                Fields.Add(New OBJ.ObjectMergeField("OpenDate", "Date: Opened", "OpenDate", "OPP:OpenDate", Nothing, "OBJ:Opportunity"))
                ' Here the token follows the label "Details/Notes" rather than the column name
                ' "Details". Anything matching tokens must use this exact text.
                Fields.Add(New OBJ.ObjectMergeField("Details", "Details/Notes", "Details", "OPP:Details/Notes", Nothing, "OBJ:Opportunity"))
                Fields.Add(New OBJ.ObjectMergeField("IsPrivate", "Is Private", "IsPrivate", "OPP:IsPrivate", Nothing, "OBJ:Opportunity"))
                Fields.Add(New OBJ.ObjectMergeField("LastEditor", "Last Editor", "LastEditor", "OPP:LastEditor", Nothing, "OBJ:Opportunity"))

                ' The line-item entries sit in the middle of the opportunity entries, so list
                ' position does not separate the two kinds. The last argument or the "OPP_LI:"
                ' prefix does.
                Fields.Add(New OBJ.ObjectMergeField("Cost", "Line Item: Cost", "Cost", "OPP_LI:Cost", Nothing, "OBJ:OpportunityLineItem"))
                Fields.Add(New OBJ.ObjectMergeField("Discount", "Line Item: Discount", "Discount", "OPP_LI:Discount", Nothing, "OBJ:OpportunityLineItem"))
                Fields.Add(New OBJ.ObjectMergeField("Adj Price", "Line Item: AdjPrice", "AdjPrice", "OPP_LI:AdjPrice", Nothing, "OBJ:OpportunityLineItem"))
                Fields.Add(New OBJ.ObjectMergeField("ItemNumber", "Line Item: ItemNumber (SKU)", "ItemNumber", "OPP_LI:ItemNumber(SKU)", Nothing, "OBJ:OpportunityLineItem"))
                ' "Name" is also the first and third argument of the opportunity entry added
                ' further down. The two entries differ only in label, token prefix and object
                ' kind.
                Fields.Add(New OBJ.ObjectMergeField("Name", "Line Item: Name", "Name", "OPP_LI:Name", Nothing, "OBJ:OpportunityLineItem"))

                Fields.Add(New OBJ.ObjectMergeField("Position", "Line Item: Position", "Position", "OPP_LI:Position", Nothing, "OBJ:OpportunityLineItem"))
                Fields.Add(New OBJ.ObjectMergeField("Price", "Line Item: Price", "Price", "OPP_LI:Price", Nothing, "OBJ:OpportunityLineItem"))
                Fields.Add(New OBJ.ObjectMergeField("Quantity", "Line Item: Quantity", "Quantity", "OPP_LI:Quantity", Nothing, "OBJ:OpportunityLineItem"))
                Fields.Add(New OBJ.ObjectMergeField("Total", "Line Item: Total", "Total", "OPP_LI:Total", Nothing, "OBJ:OpportunityLineItem"))

                Fields.Add(New OBJ.ObjectMergeField("ManagerName", "Manager Name", "ManagerName", "OPP:ManagerName", Nothing, "OBJ:Opportunity"))
                ' This opportunity "Name" shares its column name with the line-item "Name" above.
                ' A lookup keyed by column name alone would find two entries.
                Fields.Add(New OBJ.ObjectMergeField("Name", "Name Opportunity", "Name", "OPP:Name", Nothing, "OBJ:Opportunity"))
                Fields.Add(New OBJ.ObjectMergeField("Probability", "Probability", "Probability", "OPP:Probability", Nothing, "OBJ:Opportunity"))
                Fields.Add(New OBJ.ObjectMergeField("ProcessName", "Process Name", "ProcessName", "OPP:ProcessName", Nothing, "OBJ:Opportunity"))
                Fields.Add(New OBJ.ObjectMergeField("ProductNames", "Product Names", "ProductNames", "OPP:ProductNames", Nothing, "OBJ:Opportunity"))
                Fields.Add(New OBJ.ObjectMergeField("Reason", "Reason", "Reason", "OPP:Reason", Nothing, "OBJ:Opportunity"))
                Fields.Add(New OBJ.ObjectMergeField("RecordCreator", "Record Creator", "RecordCreator", "OPP:RecordCreator", Nothing, "OBJ:Opportunity"))
                Fields.Add(New OBJ.ObjectMergeField("RecordManager", "Record Manager", "RecordManager", "OPP:RecordManager", Nothing, "OBJ:Opportunity"))
                Fields.Add(New OBJ.ObjectMergeField("Shipto_Contact", "Ship to: Contact", "Shipto_Contact", "OPP:Shipto_Contact", Nothing, "OBJ:Opportunity"))
                Fields.Add(New OBJ.ObjectMergeField("Shipto_Company ", "Ship to: Company", "Shipto_Company", "OPP:Shipto_Company", Nothing, "OBJ:Opportunity"))
                Fields.Add(New OBJ.ObjectMergeField("Shipto_Address1", "Ship to: Address 1", "Shipto_Address1", "OPP:Shipto_Address1", Nothing, "OBJ:Opportunity"))
                Fields.Add(New OBJ.ObjectMergeField("Shipto_Address2", "Ship to: Address 2", "Shipto_Address2", "OPP:Shipto_Address2", Nothing, "OBJ:Opportunity"))
                Fields.Add(New OBJ.ObjectMergeField("Shipto_City", "Ship to: City", "Shipto_City", "OPP:Shipto_City", Nothing, "OBJ:Opportunity"))
                Fields.Add(New OBJ.ObjectMergeField("Shipto_State", "Ship to: State", "Shipto_State", "OPP:Shipto_State", Nothing, "OBJ:Opportunity"))
                Fields.Add(New OBJ.ObjectMergeField("Shipto_PostalCode", "Ship to: Postal Code", "Shipto_PostalCode", "OPP:Shipto_PostalCode", Nothing, "OBJ:Opportunity"))
                Fields.Add(New OBJ.ObjectMergeField("Shipto_Country", "Ship to: Country", "Shipto_Country", "OPP:Shipto_Country", Nothing, "OBJ:Opportunity"))
                Fields.Add(New OBJ.ObjectMergeField("Shipto_Email", "Ship to: Email", "Shipto_Email", "OPP:Shipto_Email", Nothing, "OBJ:Opportunity"))
                Fields.Add(New OBJ.ObjectMergeField("Shipto_Phone", "Ship to: Phone", "Shipto_Phone", "OPP:Shipto_Phone", Nothing, "OBJ:Opportunity"))
                Fields.Add(New OBJ.ObjectMergeField("Shipto_Fax", "Ship to: Fax", "Shipto_Fax", "OPP:Shipto_Fax", Nothing, "OBJ:Opportunity"))
                Fields.Add(New OBJ.ObjectMergeField("Source", "Source", "Source", "OPP:Source", Nothing, "OBJ:Opportunity"))
                Fields.Add(New OBJ.ObjectMergeField("Stage", "Stage", "Stage", "OPP:Stage", Nothing, "OBJ:Opportunity"))
                Fields.Add(New OBJ.ObjectMergeField("Status", "Status", "Status", "OPP:Status", Nothing, "OBJ:Opportunity"))
                Fields.Add(New OBJ.ObjectMergeField("TotalCost", "Total Cost", "TotalCost", "OPP:TotalCost", Nothing, "OBJ:Opportunity"))
                Fields.Add(New OBJ.ObjectMergeField("Tax", "Tax", "Tax", "OPP:Tax", Nothing, "OBJ:Opportunity"))
                Fields.Add(New OBJ.ObjectMergeField("Subtotal", "Subtotal", "Subtotal", "OPP:Subtotal", Nothing, "OBJ:Opportunity"))
                Fields.Add(New OBJ.ObjectMergeField("Shipping", "Shipping", "Shipping", "OPP:Shipping", Nothing, "OBJ:Opportunity"))
                ' "Total" also appears above as a line-item field. Only the "OPP:" prefix and the
                ' object kind mark this one as the opportunity total.
                Fields.Add(New OBJ.ObjectMergeField("Total", "Total", "Total", "OPP:Total", Nothing, "OBJ:Opportunity"))
                Fields.Add(New OBJ.ObjectMergeField("WeightedTotal", "Weighted Total", "WeightedTotal", "OPP:WeightedTotal", Nothing, "OBJ:Opportunity"))
            End If

            ' Returns the same list instance that was filled above, cast back from Object.
            Return CType(Fields, ArrayList)

        Catch ex As Exception
            ' Any failure propagates to the caller, such as an unparseable schema version, a
            ' failed manager cast or an error from a descriptor call. No partial list is returned
            ' in that case.
            Throw ex
        End Try


    End Function

End Class
