' Copies Act! opportunity data into ADO.NET DataRows and builds display text from an opportunity's
' associated records. PopulateOpportunityDataRow walks the framework's opportunity field
' descriptors and writes each non-null value into a column named by prefix plus alias or display
' name. The product-row methods fill grid rows keyed by ParentID, which RemoveProductRows later
' uses to delete an opportunity's rows. The Get*Text helpers join associated names with ", ",
' return an empty string when there are none, and return Nothing after logging a failure.
Imports Gallanex.Common.Utilities

Imports Act.Framework
Imports Act.Framework.Reporting
Imports Act.Framework.MutableEntities
Imports Act.Framework.CustomEntities
Imports Act.Framework.Contacts
Imports Act.Framework.Opportunities
Imports Act.Framework.Accounts
Imports Act.Framework.Campaigns
Imports Act.Framework.Companies
Imports Act.Framework.Activities
Imports Act.Framework.Tasks
Imports Act.Framework.Calls
Imports Act.Framework.Groups
Imports Act.Framework.Documents
Imports Gallanex.Common.Utilities.Component
Imports Act.Shared

Imports Gallanex.Common.Data
Imports Gallanex.Common.Utilities.Outlook
Imports Act.Framework.Shared
Imports Act.Framework.ComponentModel
Imports Act.Framework.Database

Partial Public Class Opportunities

#Region " Population Methods "
    ''' <summary>
    ''' Fills cRow from every opportunity field descriptor. TablePrefix is prepended to the alias,
    ''' or to the display name when the alias is Nothing, so the table's column names must follow
    ''' that pattern. RTFBox is handed to RTF.ConvertRTFtoTXT for rich-text fields. Failures are
    ''' logged, never rethrown.
    ''' </summary>
    Public Shared Sub PopulateOpportunityDataRow(ByVal HostFramework As Act.Framework.ActFramework, _
                                                      ByRef cOpportunity As Act.Framework.Opportunities.Opportunity, _
                                                      ByRef cRow As DataRow, _
                                                      ByVal TablePrefix As String, _
                                                      ByVal RTFBox As System.Windows.Forms.RichTextBox)
        Try
            ' Raised inside the outer Try, so a Nothing opportunity is only logged and the row is
            ' left untouched.
            If cOpportunity Is Nothing Then Throw New Exception("PopulateOpportunityDataRow - Opportunity can not be empty")
            ' Each field has its own Try, so one failing field is logged under
            ' "PopulateOpportunityDataRow:cField" and the loop goes on to the next.
            For Each cField As MutableEntityFieldDescriptor In HostFramework.Opportunities.GetFieldDescriptors
                Try
                    ' Null field values are skipped, leaving the column at whatever it held
                    ' before, usually DBNull for a new row.
                    If Not cField.GetValue(cOpportunity) Is Nothing Then

                        Select Case cField.ACTFieldType
                            ' Unlike the other branches, this one does not check that the column
                            ' exists. A missing column throws, and the per-field Catch logs it.
                            Case FieldDataType.RtfString
                                If Not cField.Alias Is Nothing Then
                                    ' Rich text is stored as plain text, so formatting is lost in
                                    ' the row.
                                    cRow(TablePrefix & cField.Alias) = RTF.ConvertRTFtoTXT(CStr(cField.GetValue(cOpportunity)), RTFBox)
                                Else
                                    cRow(TablePrefix & cField.DisplayName) = RTF.ConvertRTFtoTXT(CStr(cField.GetValue(cOpportunity)), RTFBox)
                                End If
                            ' Image values are serialized to BMP bytes, so the target column must
                            ' accept a Byte array.
                            Case FieldDataType.Image
                                If Not cField.Alias Is Nothing Then
                                    ' DataColumnCollection returns Nothing for an unknown name, so
                                    ' absent image columns are skipped silently.
                                    If Not cRow.Table.Columns(TablePrefix & cField.Alias) Is Nothing Then
                                        Using cImage = New System.IO.MemoryStream
                                            ' Save is called late-bound on the Object that
                                            ' GetValue returns, which relies on that value being
                                            ' an image at run time.
                                            cField.GetValue(cOpportunity).Save(cImage, System.Drawing.Imaging.ImageFormat.Bmp)
                                            cRow(TablePrefix & cField.Alias) = cImage.ToArray
                                        End Using
                                    Else
                                    End If
                                Else
                                    If Not cRow.Table.Columns(TablePrefix & cField.DisplayName) Is Nothing Then
                                        Using cImage = New System.IO.MemoryStream
                                            cField.GetValue(cOpportunity).Save(cImage, System.Drawing.Imaging.ImageFormat.Bmp)
                                            cRow(TablePrefix & cField.DisplayName) = cImage.ToArray
                                        End Using
                                    Else
                                    End If
                                End If
                            ' All other field types are assigned as returned. A type the column
                            ' cannot convert throws and is logged by the per-field Catch.
                            Case Else
                                If Not cField.Alias Is Nothing Then
                                    If Not cRow.Table.Columns(TablePrefix & cField.Alias) Is Nothing Then
                                        cRow(TablePrefix & cField.Alias) = cField.GetValue(cOpportunity)
                                    Else
                                    End If
                                Else
                                    If Not cRow.Table.Columns(TablePrefix & cField.DisplayName) Is Nothing Then
                                        cRow(TablePrefix & cField.DisplayName) = cField.GetValue(cOpportunity)
                                    Else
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
    ''' Returns the FullName of each contact linked to the opportunity, joined with ", ". For
    ''' contacts "Ann Lee" and "Bo Chan" the result is "Ann Lee, Bo Chan".
    ''' </summary>
    Public Shared Function GetAssociatedContactsTextMutable(ByVal HostFramework As Act.Framework.ActFramework, ByVal cOpportunity As Act.Framework.Opportunities.Opportunity) As String
        Dim sText As String
        Dim cPassed(0) As Object
        Dim cContactList As Act.Framework.Contacts.ContactList
        Dim cContact As Act.Framework.Contacts.Contact
        Try
            sText = String.Empty
            cPassed(0) = Nothing
            ' GetContacts is passed Nothing. A Nothing list falls through and yields String.Empty
            ' rather than Nothing.
            cContactList = cOpportunity.GetContacts(Nothing)
            If Not cContactList Is Nothing Then
                For Each cContact In cContactList
                    ' The separator depends on whether the text is still empty, not on a count. A
                    ' leading contact with a blank name therefore adds no comma before the next
                    ' one.
                    If sText = String.Empty Then
                        sText = cContact.FullName
                    Else
                        sText &= ", " & cContact.FullName
                    End If
                Next
            Else
            End If
            Return sText
        Catch ex As Exception
            LogError.Write(ex, "GetAssociatedContactsTextMutable")
            ' Nothing, not an empty string, signals a failure, so callers must handle both.
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Same join as GetAssociatedContactsTextMutable, but over each contact's Company property.
    ''' Contacts at the same company repeat it, e.g. "Acme, Acme".
    ''' </summary>
    Public Shared Function GetAssociatedContactsCompanyTextMutable(ByVal HostFramework As Act.Framework.ActFramework, ByVal cOpportunity As Act.Framework.Opportunities.Opportunity) As String
        Dim sText As String
        Dim cPassed(0) As Object
        Dim cContactList As Act.Framework.Contacts.ContactList
        Dim cContact As Act.Framework.Contacts.Contact
        Try
            sText = String.Empty
            cPassed(0) = Nothing
            cContactList = cOpportunity.GetContacts(Nothing)
            If Not cContactList Is Nothing Then
                For Each cContact In cContactList
                    If sText = String.Empty Then
                        sText = cContact.Company
                    Else
                        sText &= ", " & cContact.Company
                    End If
                Next
            Else
            End If
            Return sText
        Catch ex As Exception
            LogError.Write(ex, "GetAssociatedContactsCompanyTextMutable")
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Shows a message box and returns String.Empty without reading the opportunity's groups.
    ''' GetAssociatedGroupsTextMutable is the variant that reads them.
    ''' </summary>
    Public Shared Function GetAssociatedGroupsText(ByVal HostFramework As Act.Framework.ActFramework, ByVal cOpportunity As Act.Framework.Opportunities.Opportunity) As String
        Dim sText As String
        Try
            sText = System.String.Empty
            System.Windows.Forms.MessageBox.Show("Unsupported feature: GetAssociatedGroupsText")
            Return sText
        Catch ex As System.Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "GetAssociatedGroupsText")
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Joins the names of the groups linked to the opportunity with ", ". It returns String.Empty
    ''' when GetGroups gives Nothing or an empty list, and Nothing after logging an exception.
    ''' </summary>
    Public Shared Function GetAssociatedGroupsTextMutable(ByVal HostFramework As Act.Framework.ActFramework, ByVal cOpportunity As Act.Framework.Opportunities.Opportunity) As String
        Dim sText As String
        Dim cPassed(0) As Object
        Dim cGroupList As Act.Framework.Groups.GroupList
        Dim cGroup As Act.Framework.Groups.Group
        Try
            sText = String.Empty
            cPassed(0) = Nothing
            cGroupList = cOpportunity.GetGroups(Nothing)
            If Not cGroupList Is Nothing Then
                For Each cGroup In cGroupList
                    If sText = String.Empty Then
                        sText = cGroup.Name
                    Else
                        sText &= ", " & cGroup.Name
                    End If
                Next
            Else
            End If
            Return sText
        Catch ex As Exception
            LogError.Write(ex, "GetAssociatedGroupsTextMutable")
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Shows a message box and returns String.Empty. Company names come from
    ''' GetAssociatedCompaniesTextMutable.
    ''' </summary>
    Public Shared Function GetAssociatedCompaniesText(ByVal HostFramework As Act.Framework.ActFramework, ByVal cOpportunity As Act.Framework.Opportunities.Opportunity) As String
        Dim sText As String
        Try
            System.Windows.Forms.MessageBox.Show("Unsupported feature: GetAssociatedCompaniesText")
            sText = String.Empty
            Return sText
        Catch ex As Exception
            LogError.Write(ex, "GetAssociatedCompaniesText")
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Joins the names of the companies linked to the opportunity with ", ". For companies "North"
    ''' and "South" it yields "North, South".
    ''' </summary>
    Public Shared Function GetAssociatedCompaniesTextMutable(ByVal HostFramework As Act.Framework.ActFramework, ByVal cOpportunity As Act.Framework.Opportunities.Opportunity) As String
        Dim sText As String
        Dim cPassed(0) As Object
        Dim cCompanyList As Act.Framework.Companies.CompanyList
        Dim cCompany As Act.Framework.Companies.Company
        Try
            sText = String.Empty
            cPassed(0) = Nothing
            cCompanyList = cOpportunity.GetCompanies(Nothing)
            If Not cCompanyList Is Nothing Then
                For Each cCompany In cCompanyList
                    If sText = String.Empty Then
                        sText = cCompany.Name
                    Else
                        sText &= ", " & cCompany.Name
                    End If
                Next
            Else
            End If
            Return sText
        Catch ex As Exception
            LogError.Write(ex, "GetAssociatedCompaniesTextMutable")
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Deletes every row whose ParentID equals the opportunity's ID, then commits the deletions. A
    ''' Nothing opportunity leaves the table unchanged. No Try wraps this, so a conversion failure
    ''' reaches the caller.
    ''' </summary>
    Public Shared Sub RemoveProductRows(ByRef cDataTable As DataTable, ByRef cOpportunity As Act.Framework.Opportunities.Opportunity)
        If cOpportunity Is Nothing Then Exit Sub
        ' Select() returns an array snapshot, so deleting rows while iterating does not disturb
        ' the enumeration.
        For Each cRow As DataRow In cDataTable.Select()
            ' The ParentID cell must hold a Guid. A DBNull value makes CType throw.
            If CType(cRow.Item("ParentID"), System.Guid) = cOpportunity.ID Then
                cRow.Delete()
            End If
        Next
        ' AcceptChanges removes the rows marked Deleted from the table, and also marks every
        ' remaining row Unchanged.
        cDataTable.AcceptChanges()
    End Sub

    ''' <summary>
    ''' Fills a grid row from an existing opportunity product: the key columns first, then the fixed
    ''' product columns, then any mutable product fields. Only the fixed-column block logs its own
    ''' errors; anything else is rethrown to the caller.
    ''' </summary>
    Public Shared Sub PopulateProductRowGridExMutable(ByVal HostFramework As Act.Framework.ActFramework, _
                                           ByRef cProductRow As DataRow, _
                                           ByRef cOpportunity As Act.Framework.Opportunities.Opportunity, _
                                           ByVal cProduct As Act.Framework.Opportunities.OpportunityProduct, _
                                           ByVal Position As Integer)
        Try
            ' BeginEdit defers change events and validation until EndEdit, so the many assignments
            ' below surface as a single edit.
            cProductRow.BeginEdit()

            ' ParentID is what RemoveProductRows matches on to clear an opportunity's rows.
            cProductRow.Item("ParentID") = cOpportunity.ID
            cProductRow.Item("OpportunityID") = cOpportunity.ID
            cProductRow.Item("ProductID") = cProduct.ID
            cProductRow.Item("Position") = Position

            ' If one column assignment fails, the rest of this block is skipped. The failure is
            ' logged and the custom-field pass still runs.
            Try
                cProductRow.Item("Cost") = cProduct.Cost
                cProductRow.Item("CreateDate") = cProduct.CreateDate
                cProductRow.Item("Discount") = cProduct.Discount
                cProductRow.Item("DiscountPrice") = cProduct.DiscountPrice
                cProductRow.Item("EditDate") = cProduct.EditDate
                cProductRow.Item("ID") = cProduct.ID
                cProductRow.Item("ItemNumber") = cProduct.ItemNumber
                cProductRow.Item("Name") = cProduct.Name
                ' This overwrites the OpportunityID set above with the product's own value.
                ' Likewise ProductID below replaces the earlier cProduct.ID.
                cProductRow.Item("OpportunityID") = cProduct.OpportunityID
                cProductRow.Item("Price") = cProduct.Price
                cProductRow.Item("ProductID") = cProduct.ProductID
                cProductRow.Item("Quantity") = cProduct.Quantity
                cProductRow.Item("SubTotal") = cProduct.Total
                ' AdjustedPrice is read late-bound from DiscountPrice, so it starts out equal to
                ' the DiscountPrice column.
                cProductRow.Item("AdjustedPrice") = CallByName(cProduct, "DiscountPrice", CallType.Get)

            Catch ex As Exception
                LogError.Write(ex, "PopulateProductRowGridEx")
            End Try

            ' Copies mutable product fields into columns that match the descriptor's Name. Columns
            ' without a matching descriptor, and descriptors without a column, are skipped.
            For Each cField As MutableEntityFieldDescriptor In HostFramework.Products.OpportunityProductManager.GetMutableEntityFieldDescriptors
                If Not cProductRow.Table.Columns(cField.Name) Is Nothing Then
                    ' Only DBNull cells are filled, so values already edited in the grid, or set
                    ' by the fixed assignments above, are kept.
                    If cProductRow.Item(cField.Name) Is System.DBNull.Value Then
                        If Not cField.GetValue(cProduct) Is Nothing Then
                            cProductRow.Item(cField.Name) = cField.GetValue(cProduct)
                        Else
                            'Potential error here as there is no way of getting the type of value for non VB.NET fields.
                        End If
                    Else
                        'We only want to populate new CustomFields here, as the grid value has been edited.
                    End If
                Else
                    'This is added to a new custom field, or to a field that has been previously deleted.
                End If
            Next

            cProductRow.EndEdit()
        Catch ex As Exception
            Throw (ex)
        End Try
    End Sub

    ''' <summary>
    ''' Like PopulateProductRowGridExMutable but without custom fields. Every product property is
    ''' read late-bound through CallByName, and any failure propagates to the caller.
    ''' </summary>
    Public Shared Sub PopulateProductRowGridEx(ByRef cProductRow As DataRow, _
                                           ByRef cOpportunity As Act.Framework.Opportunities.Opportunity, _
                                           ByVal cProduct As Act.Framework.Opportunities.OpportunityProduct, _
                                           ByVal Position As Integer)
        Try
            cProductRow.BeginEdit()

            cProductRow.Item("ParentID") = cOpportunity.ID
            cProductRow.Item("OpportunityID") = cOpportunity.ID
            cProductRow.Item("ProductID") = cProduct.ID
            cProductRow.Item("Position") = Position

            ' CallByName resolves the property by name at run time, so a renamed property fails
            ' only when this line executes.
            cProductRow.Item("Cost") = CallByName(cProduct, "Cost", CallType.Get)
            cProductRow.Item("CreateDate") = CallByName(cProduct, "CreateDate", CallType.Get)
            cProductRow.Item("Discount") = CallByName(cProduct, "Discount", CallType.Get)
            cProductRow.Item("DiscountPrice") = CallByName(cProduct, "DiscountPrice", CallType.Get)
            cProductRow.Item("EditDate") = CallByName(cProduct, "EditDate", CallType.Get)
            cProductRow.Item("ID") = CallByName(cProduct, "ID", CallType.Get)
            cProductRow.Item("ItemNumber") = CallByName(cProduct, "ItemNumber", CallType.Get)
            cProductRow.Item("Name") = CallByName(cProduct, "Name", CallType.Get)
            cProductRow.Item("OpportunityID") = CallByName(cProduct, "OpportunityID", CallType.Get)
            cProductRow.Item("Price") = CallByName(cProduct, "Price", CallType.Get)
            cProductRow.Item("ProductID") = CallByName(cProduct, "ProductID", CallType.Get)
            cProductRow.Item("Quantity") = CallByName(cProduct, "Quantity", CallType.Get)
            ' The grid's SubTotal column takes the product's Total property.
            cProductRow.Item("SubTotal") = CallByName(cProduct, "Total", CallType.Get)

            cProductRow.EndEdit()
        Catch ex As Exception
            Throw (ex)
        End Try
    End Sub
    ''' <summary>
    ''' Initializes a grid row for a product newly added to an opportunity, as one unit of quantity
    ''' at full price. A Nothing product gives a blank placeholder row instead. Visible only within
    ''' the assembly.
    ''' </summary>
    Friend Shared Sub PopulateProductNewRowGridEx(ByRef cProductRow As DataRow, _
                               ByRef cOpportunity As Act.Framework.Opportunities.Opportunity, _
                               ByVal cProduct As Act.Framework.Opportunities.Product, _
                               ByVal Position As Integer)
        Try

            cProductRow.BeginEdit()
            ' With no opportunity, ParentID and OpportunityID keep their previous values, so
            ' RemoveProductRows will not find this row under any opportunity.
            If Not cOpportunity Is Nothing Then
                cProductRow("ParentID") = cOpportunity.ID
                cProductRow("OpportunityID") = cOpportunity.ID
            Else
            End If
            cProductRow("Position") = Position
            ' From the catalogue product, Discount is 0 and DiscountPrice equals Price. At price
            ' 25 the row becomes Quantity 1, DiscountPrice 25 and SubTotal 25.
            If Not cProduct Is Nothing Then
                cProductRow("ProductID") = cProduct.ID
                cProductRow("Cost") = cProduct.Cost
                cProductRow("CreateDate") = cProduct.CreateDate
                cProductRow("Discount") = 0
                cProductRow("DiscountPrice") = cProduct.Price
                cProductRow("EditDate") = cProduct.EditDate
                ' ID and ProductID both receive the catalogue product's ID. No opportunity-product
                ' ID exists yet at this point.
                cProductRow("ID") = cProduct.ID
                cProductRow("ItemNumber") = cProduct.ItemNumber
                cProductRow("Name") = cProduct.Name
                cProductRow("Price") = cProduct.Price
                cProductRow("ProductID") = cProduct.ID
                cProductRow("Quantity") = 1D
                cProductRow("SubTotal") = cProduct.Price * 1
            Else
                ' The placeholder row uses Price 1, Quantity 1 and SubTotal 1, with Guid.Empty as
                ' ID and today's date for both dates. ProductID is not assigned in this branch.
                cProductRow("Cost") = 0
                cProductRow("CreateDate") = Now.Date
                cProductRow("Discount") = 0
                cProductRow("DiscountPrice") = 0
                cProductRow("EditDate") = Now.Date
                cProductRow("ID") = System.Guid.Empty
                cProductRow("ItemNumber") = String.Empty
                cProductRow("Name") = String.Empty
                cProductRow("Price") = 1
                cProductRow("Quantity") = 1D
                cProductRow("SubTotal") = 1
            End If

            cProductRow.EndEdit()
        Catch ex As Exception
            Throw (ex)
        End Try
    End Sub

    ''' <summary>
    ''' Despite its name, returns the current local time formatted by the current culture's short
    ''' time pattern.
    ''' </summary>
    Public Shared Function GetDate() As String
        Return Now.ToShortTimeString
    End Function
    ''' <summary>
    ''' Shows a message box and returns sEmptyReturnStringValue unchanged. The framework, property
    ''' name, opportunity and contact are ignored.
    ''' </summary>
    Public Shared Function GetValue(ByVal HostFramework As Act.Framework.ActFramework, ByVal PropertyName As String, ByVal CurrentOpportunity As Act.Framework.Opportunities.Opportunity, ByVal cContact As Act.Framework.Contacts.Contact, ByVal sEmptyReturnStringValue As String) As String
        System.Windows.Forms.MessageBox.Show("Unsupported feature: GetValue")
        Return sEmptyReturnStringValue
    End Function
#End Region

End Class
