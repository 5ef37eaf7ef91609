' Copies data from Act! opportunities into ADO.NET rows and strings for display grids. One routine
' fills an opportunity row from the framework's field descriptors. Several helpers join the names
' of linked contacts, companies or groups into comma-separated text. The product routines fill,
' default or remove product rows, which are keyed to their opportunity through the ParentID
' column. Errors are mostly written through LogError, and the fallback is Nothing or an untouched
' row; the product-row fillers instead pass the exception back to the caller.
Imports Act.Framework.Groups
Imports Act.Framework.Contacts
Imports Act.Framework
Imports Gallanex.Common.Utilities
Imports System.Data
Imports System.Windows.Forms
Imports System.IO
Imports System.Drawing


Partial Public Class Opportunities

    ''' <summary>
    ''' Walks every opportunity field descriptor and writes each non-null value into the column
    ''' named TablePrefix plus the field's Alias, or plus its DisplayName when Alias is Nothing. For
    ''' example, prefix "Opp_" and alias "Stage" target "Opp_Stage". Fields whose value is Nothing
    ''' are skipped, so those columns keep whatever the row already held.
    ''' </summary>
    Public Shared Sub PopulateOpportunityDataRow( _
        ByVal HostFramework As Act.Framework.ActFramework, _
        ByRef cOpportunity As Act.Framework.Opportunities.Opportunity, _
        ByRef cRow As DataRow, _
        ByVal TablePrefix As String, _
        ByVal RTFBox As RichTextBox)

        Try
            ' The exception thrown here is caught by the outer Catch below and only logged, so a
            ' missing opportunity leaves the row unchanged and the caller sees no error.
            If cOpportunity Is Nothing Then
                Throw New Exception("PopulateOpportunityDataRow - Opportunity can not be empty")
            End If
            For Each cField As Act.Framework.MutableEntities.MutableEntityFieldDescriptor In HostFramework.Opportunities.GetFieldDescriptors()
                ' The per-field Try lets one failing field, such as a bad conversion or a missing
                ' column, be logged without stopping the remaining fields.
                Try
                    If cField.GetValue(cOpportunity) IsNot Nothing Then
                        Select Case cField.ACTFieldType
                            ' Comment fields hold rich text; RTF.ConvertRTFtoTXT is given the
                            ' caller's RichTextBox to turn them into plain text before storing.
                            Case Act.Framework.Database.FieldDataType.Comment
                                If cField.Alias IsNot Nothing Then
                                    cRow(TablePrefix & cField.Alias) = RTF.ConvertRTFtoTXT(cField.GetValue(cOpportunity), RTFBox)
                                Else
                                    cRow(TablePrefix & cField.DisplayName) = RTF.ConvertRTFtoTXT(cField.GetValue(cOpportunity), RTFBox)
                                End If
                            ' Image values are written only when the target column exists. The
                            ' value's Save is called with the BMP format into a memory stream, and
                            ' the stream's bytes are stored as a Byte array.
                            Case Act.Framework.Database.FieldDataType.Image
                                If cField.Alias IsNot Nothing Then
                                    If cRow.Table.Columns(TablePrefix & cField.Alias) IsNot Nothing Then
                                        Using stream = New MemoryStream()
                                            cField.GetValue(cOpportunity).Save(stream, Imaging.ImageFormat.Bmp)
                                            cRow(TablePrefix & cField.Alias) = stream.ToArray
                                        End Using
                                    End If
                                Else
                                    If cRow.Table.Columns(TablePrefix & cField.DisplayName) IsNot Nothing Then
                                        Using stream = New MemoryStream()
                                            cField.GetValue(cOpportunity).Save(stream, Imaging.ImageFormat.Bmp)
                                            cRow(TablePrefix & cField.DisplayName) = stream.ToArray
                                        End Using
                                    End If
                                End If

                            ' All other field types are stored as returned by GetValue, again only
                            ' when the column exists, so the DataTable's column types must accept
                            ' those values.
                            Case Else
                                If cField.Alias IsNot Nothing Then
                                    If cRow.Table.Columns(TablePrefix + cField.Alias) IsNot Nothing Then
                                        cRow(TablePrefix & cField.Alias) = cField.GetValue(cOpportunity)
                                    End If
                                Else
                                    If cRow.Table.Columns(TablePrefix + cField.DisplayName) IsNot Nothing Then
                                        cRow(TablePrefix & cField.DisplayName) = cField.GetValue(cOpportunity)
                                    End If
                                End If


                        End Select
                    End If
                Catch ex As Exception
                    LogError.Write(ex, "PopulateOpportunityDataRow:cField")
                End Try
            Next
        Catch ex As Exception
            LogError.Write(ex, "PopulateOpportunityDataRow")
        End Try
    End Sub


    ''' <summary>
    ''' Builds "Name1, Name2, ..." from the FullName of each contact linked to the opportunity. With
    ''' no contacts, or when GetContacts returns Nothing, the result is an empty string; on an
    ''' exception the error is logged and Nothing is returned.
    ''' </summary>
    Public Shared Function GetAssociatedContactsTextMutable(ByVal HostFramework As Act.Framework.ActFramework, _
ByVal cOpportunity As Act.Framework.Opportunities.Opportunity) As String
        Try

            Dim ContactResult As String = String.Empty
            Dim NullParams(0) As Object
            NullParams(0) = Nothing

            Dim ContactList As Act.Framework.Contacts.ContactList = cOpportunity.GetContacts(Nothing)
            If ContactList IsNot Nothing Then
                For Each cContact As Act.Framework.Contacts.Contact In ContactList

                    ' The separator is added only once the result is non-empty, so a leading blank
                    ' name adds no comma. For example, "", "Ann" gives "Ann".
                    If ContactResult = String.Empty Then
                        ContactResult = cContact.FullName
                    Else
                        ContactResult = ContactResult & ", " & cContact.FullName
                    End If

                Next
            End If
            Return ContactResult

        Catch ex As Exception
            LogError.Write(ex, "GetAssociatedContactsTextMutable")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Same joining rule as the contact-name helper, but it uses each linked contact's Company.
    ''' Several contacts at one company repeat it, so "Acme" and "Acme" give "Acme, Acme".
    ''' </summary>
    Public Shared Function GetAssociatedContactsCompanyTextMutable(ByVal HostFramework As Act.Framework.ActFramework, _
    ByVal cOpportunity As Act.Framework.Opportunities.Opportunity) As String
        Try

            Dim ContactResult As String = String.Empty
            Dim NullParams(0) As Object
            NullParams(0) = Nothing

            Dim ContactList As Act.Framework.Contacts.ContactList = cOpportunity.GetContacts(Nothing)
            If ContactList IsNot Nothing Then
                For Each cContact As Act.Framework.Contacts.Contact In ContactList

                    If ContactResult = String.Empty Then
                        ContactResult = cContact.Company
                    Else
                        ContactResult = ContactResult & ", " & cContact.Company
                    End If

                Next
            End If
            Return ContactResult

        Catch ex As Exception
            LogError.Write(ex, "GetAssociatedContactsCompanyTextMutable")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Shows a message box and returns an empty string without reading the opportunity; the Mutable
    ''' variant below does the actual group lookup.
    ''' </summary>
    Public Shared Function GetAssociatedGroupsText(ByVal HostFramework As Act.Framework.ActFramework, _
ByVal cOpportunity As Act.Framework.Opportunities.Opportunity) As String
        Try
            Dim GroupResult As String = String.Empty
            MessageBox.Show("Unsupported feature: GetAssociatedGroupsText")

            Return GroupResult
        Catch ex As Exception
            LogError.Write(ex, "GetAssociatedGroupsText")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Joins the Name of every group linked to the opportunity with ", ". An empty or Nothing list
    ''' gives an empty string, and an exception gives Nothing after logging.
    ''' </summary>
    Public Shared Function GetAssociatedGroupsTextMutable(ByVal HostFramework As Act.Framework.ActFramework, _
ByVal cOpportunity As Act.Framework.Opportunities.Opportunity) As String
        Try
            Dim GroupResult As String = String.Empty
            Dim NullParams(0) As Object
            NullParams(0) = Nothing
            Dim GroupList As GroupList = cOpportunity.GetGroups(Nothing)
            If GroupList IsNot Nothing Then
                For Each cGroup As Group In GroupList

                    If GroupResult = String.Empty Then
                        GroupResult = cGroup.Name
                    Else
                        GroupResult = GroupResult & ", " & cGroup.Name
                    End If

                Next
            End If
            Return GroupResult

        Catch ex As Exception
            LogError.Write(ex, "GetAssociatedGroupsTextMutable")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Like the non-Mutable groups helper, it only shows a message box and returns an empty string.
    ''' </summary>
    Public Shared Function GetAssociatedCompaniesText(ByVal HostFramework As Act.Framework.ActFramework, _
    ByVal cOpportunity As Act.Framework.Opportunities.Opportunity) As String
        Try
            MessageBox.Show("Unsupported feature: GetAssociatedCompaniesText")
            Dim GroupResult As String = String.Empty
            Return GroupResult
        Catch ex As Exception
            LogError.Write(ex, "GetAssociatedCompaniesText")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Joins the names of companies linked directly to the opportunity, as opposed to the contacts'
    ''' Company text above. It follows the same empty-list and exception rules as the other joiners.
    ''' </summary>
    Public Shared Function GetAssociatedCompaniesTextMutable(ByVal HostFramework As Act.Framework.ActFramework, _
ByVal cOpportunity As Act.Framework.Opportunities.Opportunity) As String
        Try
            Dim CompanyResult As String = String.Empty
            Dim NullParams(0) As Object
            NullParams(0) = Nothing
            Dim CompanyList As Act.Framework.Companies.CompanyList = cOpportunity.GetCompanies(Nothing)
            If CompanyList IsNot Nothing Then
                For Each cCompany As Act.Framework.Companies.Company In CompanyList

                    If CompanyResult = String.Empty Then
                        CompanyResult = cCompany.Name
                    Else
                        CompanyResult = CompanyResult & ", " & cCompany.Name
                    End If

                Next
            End If
            Return CompanyResult

        Catch ex As Exception
            LogError.Write(ex, "GetAssociatedCompaniesTextMutable")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Removes every row whose ParentID equals the opportunity's ID; a Nothing opportunity leaves
    ''' the table untouched.
    ''' </summary>
    Public Shared Sub RemoveProductRows(ByRef cDataTable As DataTable, ByRef cOpportunity As Act.Framework.Opportunities.Opportunity)

        If cOpportunity Is Nothing Then
            Exit Sub
        End If
        ' Select() returns a separate array of rows, so deleting rows inside the loop does not
        ' change the collection being iterated. Each row's ParentID must hold a Guid, because the
        ' cast is not guarded here.
        For Each cRow As DataRow In cDataTable.Select()
            If CType(cRow("ParentID"), Guid) = cOpportunity.ID Then
                cRow.Delete()
            End If
        Next
        ' AcceptChanges commits the deletions, so the rows leave the table instead of staying in
        ' the Deleted state for a later update.
        cDataTable.AcceptChanges()

    End Sub

    ''' <summary>
    ''' Fills one product row in two passes inside BeginEdit/EndEdit. The first pass sets the fixed
    ''' columns from typed OpportunityProduct properties. The second pass copies custom product
    ''' fields into matching columns that are still DBNull. Exceptions outside the inner Try are
    ''' passed back to the caller.
    ''' </summary>
    Public Shared Sub PopulateProductRowGridExMutable(ByVal HostFramework As Act.Framework.ActFramework, ByRef cProductRow As DataRow, ByRef cOpportunity As Act.Framework.Opportunities.Opportunity, ByVal cProduct As Act.Framework.Opportunities.OpportunityProduct, ByVal Position As Integer)
        Try

            cProductRow.BeginEdit()
            ' ParentID ties the row to its opportunity, which is what RemoveProductRows matches
            ' on. OpportunityID and ProductID are set here first and overwritten in the block
            ' below from the product's own properties.
            cProductRow("ParentID") = cOpportunity.ID
            cProductRow("OpportunityID") = cOpportunity.ID
            cProductRow("ProductID") = cProduct.ID
            cProductRow("Position") = Position
            ' A failure partway through this block leaves the earlier columns set and the later
            ' ones untouched; it is logged, and the custom-field pass still runs.
            Try
                cProductRow("Cost") = cProduct.Cost
                cProductRow("CreateDate") = cProduct.CreateDate
                cProductRow("Discount") = cProduct.Discount
                cProductRow("DiscountPrice") = cProduct.DiscountPrice
                cProductRow("EditDate") = cProduct.EditDate
                cProductRow("ID") = cProduct.ID
                cProductRow("ItemNumber") = cProduct.ItemNumber
                cProductRow("Name") = cProduct.Name
                cProductRow("OpportunityID") = cProduct.OpportunityID
                cProductRow("Price") = cProduct.Price
                cProductRow("ProductID") = cProduct.ProductID
                cProductRow("Quantity") = cProduct.Quantity
                cProductRow("SubTotal") = cProduct.Total
                ' AdjustedPrice receives the same DiscountPrice value as above, read by name
                ' through late binding.
                cProductRow("AdjustedPrice") = CallByName(cProduct, "DiscountPrice", CallType.Get)
            Catch ex As Exception
                LogError.Write(ex, "PopulateProductRowGridEx")
            End Try
            ' The product manager is cast to the custom-entity manager so its mutable field
            ' descriptors can be listed. Columns are matched by the field's Name, not by its Alias
            ' or display name.
            For Each cField As Act.Framework.MutableEntities.MutableEntityFieldDescriptor In DirectCast(HostFramework.Products.OpportunityProductManager, Act.Framework.CustomEntities.CustomEntityManager(Of Act.Framework.Opportunities.OpportunityProduct)).GetMutableEntityFieldDescriptors()
                If cProductRow.Table.Columns(cField.Name) IsNot Nothing Then
                    ' The DBNull check means a custom field never overwrites a value set by the
                    ' first pass. A column that matches a fixed name such as "Price" keeps the
                    ' typed value.
                    If cProductRow(cField.Name) Is DBNull.Value Then
                        If cField.GetValue(cProduct) IsNot Nothing Then
                            cProductRow(cField.Name) = cField.GetValue(cProduct)
                        End If
                    End If
                End If
            Next
            cProductRow.EndEdit()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub



    ''' <summary>
    ''' Fills the same fixed columns as the Mutable variant, but reads every product property by
    ''' name through CallByName. Each named property must exist on the runtime object, otherwise the
    ''' call throws and the exception goes back to the caller. This variant has no AdjustedPrice
    ''' column and no custom-field pass.
    ''' </summary>
    Public Shared Sub PopulateProductRowGridEx(ByRef cProductRow As DataRow, ByRef cOpportunity As Act.Framework.Opportunities.Opportunity, ByVal cProduct As Act.Framework.Opportunities.OpportunityProduct, ByVal Position As Integer)
        Try
            cProductRow.BeginEdit()
            cProductRow("ParentID") = cOpportunity.ID
            cProductRow("OpportunityID") = cOpportunity.ID
            cProductRow("ProductID") = cProduct.ID
            cProductRow("Position") = Position
            cProductRow("Cost") = CallByName(cProduct, "Cost", CallType.Get)
            cProductRow("CreateDate") = CallByName(cProduct, "CreateDate", CallType.Get)
            cProductRow("Discount") = CallByName(cProduct, "Discount", CallType.Get)
            cProductRow("DiscountPrice") = CallByName(cProduct, "DiscountPrice", CallType.Get)
            cProductRow("EditDate") = CallByName(cProduct, "EditDate", CallType.Get)
            cProductRow("ID") = CallByName(cProduct, "ID", CallType.Get)
            cProductRow("ItemNumber") = CallByName(cProduct, "ItemNumber", CallType.Get)
            cProductRow("Name") = CallByName(cProduct, "Name", CallType.Get)
            cProductRow("OpportunityID") = CallByName(cProduct, "OpportunityID", CallType.Get)
            cProductRow("Price") = CallByName(cProduct, "Price", CallType.Get)
            cProductRow("ProductID") = CallByName(cProduct, "ProductID", CallType.Get)
            cProductRow("Quantity") = CallByName(cProduct, "Quantity", CallType.Get)
            ' SubTotal is taken from the product's Total property.
            cProductRow("SubTotal") = CallByName(cProduct, "Total", CallType.Get)
            cProductRow.EndEdit()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Prepares a row for a product newly picked from the catalogue, or a blank row when cProduct
    ''' is Nothing. The defaults are quantity 1, no discount, and a subtotal equal to one unit's
    ''' price. When cOpportunity is Nothing, ParentID and OpportunityID are left as the row already
    ''' had them.
    ''' </summary>
    Friend Shared Sub PopulateProductNewRowGridEx(ByRef cProductRow As DataRow, ByRef cOpportunity As Act.Framework.Opportunities.Opportunity, ByVal cProduct As Act.Framework.Opportunities.Product, ByVal Position As Integer)
        Try
            cProductRow.BeginEdit()
            If cOpportunity IsNot Nothing Then
                cProductRow("ParentID") = cOpportunity.ID
                cProductRow("OpportunityID") = cOpportunity.ID
            End If
            cProductRow("Position") = Position
            If cProduct IsNot Nothing Then
                cProductRow("ProductID") = cProduct.ID
                cProductRow("Cost") = cProduct.Cost
                cProductRow("CreateDate") = cProduct.CreateDate
                ' A new line starts undiscounted, so DiscountPrice equals Price. For example,
                ' Price 25 gives Discount 0, DiscountPrice 25, Quantity 1 and SubTotal 25.
                cProductRow("Discount") = 0
                cProductRow("DiscountPrice") = cProduct.Price
                cProductRow("EditDate") = cProduct.EditDate
                cProductRow("ID") = cProduct.ID
                cProductRow("ItemNumber") = cProduct.ItemNumber
                cProductRow("Name") = cProduct.Name
                cProductRow("Price") = cProduct.Price
                cProductRow("ProductID") = cProduct.ID
                cProductRow("Quantity") = 1D
                cProductRow("SubTotal") = cProduct.Price * 1

            Else
                ' With no catalogue product the row gets placeholder values: empty name and item
                ' number, today's date for both dates, Price 1 and SubTotal 1. Together these
                ' match the quantity-1 rule.
                cProductRow("Cost") = 0
                cProductRow("CreateDate") = Now.Date
                cProductRow("Discount") = 0
                cProductRow("DiscountPrice") = 0
                cProductRow("EditDate") = Now.Date
                cProductRow("ID") = New Guid()
                cProductRow("ItemNumber") = String.Empty
                cProductRow("Name") = String.Empty
                cProductRow("Price") = 1
                cProductRow("Quantity") = 1D
                cProductRow("SubTotal") = 1
            End If

            cProductRow.EndEdit()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub


    ''' <summary>
    ''' Returns the current time, not the date, formatted by the current culture's short time
    ''' pattern.
    ''' </summary>
    Public Shared Function GetDate() As String
        Return Now.ToShortTimeString
    End Function

    ''' <summary>
    ''' Shows a message box and returns sEmptyReturnStringValue unchanged; the framework, property
    ''' name, opportunity and contact arguments are not read.
    ''' </summary>
    Public Shared Function GetValue(ByVal HostFramework As Act.Framework.ActFramework, ByVal PropertyName As String, ByVal CurrentOpportunity As Act.Framework.Opportunities.Opportunity, ByVal cContact As Act.Framework.Contacts.Contact, ByVal sEmptyReturnStringValue As String) As String
        MessageBox.Show("Unsupported feature: GetValue")
        Return sEmptyReturnStringValue
    End Function


End Class
