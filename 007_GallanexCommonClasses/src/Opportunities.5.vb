' Copies opportunity data into ADO.NET DataRows and builds comma-joined text of the contacts,
' groups and companies linked to an opportunity. PopulateOpportunityDataRow walks the opportunity
' manager's field descriptors and writes each non-null value into a column named prefix plus alias
' or display name. The product-row methods fill a fixed set of columns such as "ParentID",
' "Position", "Price" and "SubTotal" for one product line, and RemoveProductRows deletes such rows
' by "ParentID". Most methods log errors through LogError.Write and return Nothing or leave a
' partly filled row, while the product-row fillers rethrow. GetAssociatedGroupsText,
' GetAssociatedCompaniesText and GetValue show a message box and return an empty or
' caller-supplied string.
#Region " Imports "

Imports System.IO
Imports System.Drawing
Imports System.Drawing.Imaging
Imports Act.Util

Imports Act.Framework.Opportunities
Imports Act.Framework.Contexts
Imports Act.Framework.Database
Imports Act.Framework.ComponentModel
Imports Act.Framework.Contacts
Imports Act.Framework.Items
Imports Act.Framework.Groups
Imports Act.Framework.Companies

Imports bcParser.NET

Imports System.Data
Imports Microsoft.Office.Interop

Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.HTML
Imports Gallanex.Common.RTF
Imports Gallanex.Common.Items
Imports Gallanex.Common.Opportunities

Imports System.IO.Directory
Imports System.Web

Imports System.Windows.Forms
Imports Gallanex.Common.Fields

Imports Act.Shared.Collections
Imports Act.Framework.Preferences
Imports Act.Framework.CustomEntities
Imports Act.Framework.MutableEntities

#End Region

Partial Public Class Opportunities

    ''' <summary>
    ''' Writes every opportunity field with a value into cRow, naming the column TablePrefix plus
    ''' the field's Alias, or its DisplayName when Alias is Nothing; with prefix "Opp_" and alias
    ''' "Stage" the column is "Opp_Stage". Text values pass through RTF.ConvertRTFtoTXT with RTFBox,
    ''' photos become BMP bytes, and other types are stored as returned. Fields whose value is
    ''' Nothing leave their column untouched.
    ''' </summary>
    Public Shared Sub PopulateOpportunityDataRow(ByVal HostFramework As Act.Framework.ActFramework, ByRef cOpportunity As Opportunity, ByRef cRow As System.Data.DataRow, ByVal TablePrefix As String, ByVal RTFBox As RichTextBox)
        Try

            ' This exception is caught by the outer handler and only logged, so a caller passing
            ' Nothing sees no error and gets an unchanged row.
            If cOpportunity Is Nothing Then
                Throw New Exception("PopulateOpportunityDataRow - Opportunity can not be empty")
            End If

            ' The cast to MutableEntityManager is what exposes GetFieldDescriptors, so the loop
            ' covers the fields that manager describes.
            For Each cField As MutableEntityFieldDescriptor In CType(HostFramework.Opportunities, MutableEntityManager).GetFieldDescriptors
                ' The per-field Try lets one failing field be logged while the loop goes on to the
                ' rest.
                Try

                    Dim m_cField As MutableEntityFieldDescriptor = cField

                    If Not m_cField.GetValue(cOpportunity) Is Nothing Then
                        Select Case m_cField.ACTFieldType

                            Case FieldDataType.Text
                                If Not m_cField.Alias Is Nothing Then
                                    ' Unlike the other branches, text fields are written without
                                    ' checking that the column exists; an absent column makes the
                                    ' DataRow indexer throw, and the handler below logs it and
                                    ' moves to the next field.
                                    cRow(TablePrefix & m_cField.Alias) = RTF.ConvertRTFtoTXT(CStr(m_cField.GetValue(cOpportunity)), RTFBox)
                                Else
                                    cRow(TablePrefix & m_cField.DisplayName) = RTF.ConvertRTFtoTXT(CStr(m_cField.GetValue(cOpportunity)), RTFBox)
                                End If

                            Case FieldDataType.Photo
                                'we have an image -> convert to byte array
                                If Not m_cField.Alias Is Nothing Then
                                    ' DataColumnCollection returns Nothing for an unknown name, so
                                    ' fields without a matching column are skipped here.
                                    If Not cRow.Table.Columns(TablePrefix & m_cField.Alias) Is Nothing Then
                                        Using m_MemoryStream As MemoryStream = New MemoryStream
                                            ' GetValue returns Object, so Save is resolved
                                            ' late-bound and the value must offer Save(Stream,
                                            ' ImageFormat); BMP encoding stores uncompressed
                                            ' bitmap bytes in the column.
                                            m_cField.GetValue(cOpportunity).Save(m_MemoryStream, ImageFormat.Bmp)
                                            cRow(TablePrefix & m_cField.Alias) = m_MemoryStream.ToArray()
                                        End Using
                                    Else
                                        'field is not selected to be in query
                                        'so we just ignore it
                                    End If
                                Else
                                    If Not cRow.Table.Columns(TablePrefix & m_cField.DisplayName) Is Nothing Then
                                        Using m_MemoryStream As MemoryStream = New MemoryStream
                                            m_cField.GetValue(cOpportunity).Save(m_MemoryStream, ImageFormat.Bmp)
                                            cRow(TablePrefix & m_cField.DisplayName) = m_MemoryStream.ToArray()
                                        End Using

                                    Else
                                        'field is not selected to be in query
                                        'so we just ignore it
                                    End If
                                End If
                            ' The raw value is assigned as-is, so the column's DataType must
                            ' accept it; a mismatch throws and is logged per field.
                            Case Else
                                If Not m_cField.Alias Is Nothing Then
                                    If Not cRow.Table.Columns(TablePrefix & m_cField.Alias) Is Nothing Then
                                        cRow(TablePrefix & m_cField.Alias) = m_cField.GetValue(cOpportunity)
                                    Else
                                        'field is not selected to be in query
                                        'so we just ignore it
                                    End If
                                Else
                                    If Not cRow.Table.Columns(TablePrefix & m_cField.DisplayName) Is Nothing Then
                                        cRow(TablePrefix & m_cField.DisplayName) = m_cField.GetValue(cOpportunity)
                                    Else
                                        'field is not selected to be in query
                                        'so we just ignore it
                                    End If
                                End If

                        End Select

                    End If
                Catch cException As Exception
                    LogError.Write(cException, "PopulateOpportunityDataRow:cField")
                End Try

            Next

        Catch ex As Exception
            LogError.Write(ex, "PopulateOpportunityDataRow")
        End Try
    End Sub


    ''' <summary>
    ''' Joins the FullName of each contact linked to the opportunity with ", "; two contacts "X" and
    ''' "Y" give "X, Y". No contacts, or a list of Nothing, gives an empty string, and any exception
    ''' gives Nothing.
    ''' </summary>
    Public Shared Function GetAssociatedContactsTextMutable(ByVal HostFramework As Act.Framework.ActFramework, ByVal cOpportunity As Opportunity) As String
        Try
            Dim m_Name As String = String.Empty

            Dim asCriteria() As Object = New Object(0) {}
            asCriteria(0) = Nothing

            Dim m_cContactList As ContactList = cOpportunity.GetContacts(Nothing)

            If Not m_cContactList Is Nothing Then

                For Each cContact As Contact In m_cContactList
                    ' The separator depends on the text built so far, so an empty first name adds
                    ' no leading ", " and the next name starts the text.
                    If m_Name = String.Empty Then
                        m_Name = cContact.FullName
                    Else
                        m_Name = m_Name & ", " & cContact.FullName
                    End If
                Next
            End If

            Return m_Name
        Catch ex As Exception
            LogError.Write(ex, "GetAssociatedContactsTextMutable")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Joins the Company of each linked contact in contact order, with no removal of repeats: three
    ''' contacts at company "C" give "C, C, C".
    ''' </summary>
    Public Shared Function GetAssociatedContactsCompanyTextMutable(ByVal HostFramework As Act.Framework.ActFramework, ByVal cOpportunity As Opportunity) As String
        Try
            Dim m_Name As String = String.Empty

            Dim asCriteria() As Object = New Object(0) {}
            asCriteria(0) = Nothing

            Dim m_cContactList As ContactList = cOpportunity.GetContacts(Nothing)

            If Not m_cContactList Is Nothing Then

                For Each cContact As Contact In m_cContactList
                    If m_Name = String.Empty Then
                        m_Name = cContact.Company
                    Else
                        m_Name = m_Name & ", " & cContact.Company
                    End If
                Next
            End If

            Return m_Name
        Catch ex As Exception
            LogError.Write(ex, "GetAssociatedContactsCompanyTextMutable")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Shows a message box and returns an empty string without reading the opportunity.
    ''' </summary>
    Public Shared Function GetAssociatedGroupsText(ByVal HostFramework As Act.Framework.ActFramework, ByVal cOpportunity As Opportunity) As String
        Try
            Dim m_Name As String = String.Empty


            MessageBox.Show("Unsupported feature: GetAssociatedGroupsText")

            Return m_Name
        Catch ex As Exception
            LogError.Write(ex, "GetAssociatedGroupsText")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Joins the names of the groups linked to the opportunity with ", ", returning an empty string
    ''' when there are none and Nothing on an exception.
    ''' </summary>
    Public Shared Function GetAssociatedGroupsTextMutable(ByVal HostFramework As Act.Framework.ActFramework, ByVal cOpportunity As Opportunity) As String
        Try
            Dim m_Name As String = String.Empty

            Dim asCriteria() As Object = New Object(0) {}
            asCriteria(0) = Nothing

            Dim m_cGroupList As GroupList = cOpportunity.GetGroups(Nothing)

            If Not m_cGroupList Is Nothing Then

                For Each cGroup As Group In m_cGroupList
                    If m_Name = String.Empty Then
                        m_Name = cGroup.Name
                    Else
                        m_Name = m_Name & ", " & cGroup.Name
                    End If
                Next
            End If

            Return m_Name
        Catch ex As Exception
            LogError.Write(ex, "GetAssociatedGroupsTextMutable")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Shows a message box and returns an empty string without reading the opportunity.
    ''' </summary>
    Public Shared Function GetAssociatedCompaniesText(ByVal HostFramework As Act.Framework.ActFramework, ByVal cOpportunity As Opportunity) As String
        Try

            MessageBox.Show("Unsupported feature: GetAssociatedCompaniesText")

            Dim m_Name As String = String.Empty

            Return m_Name
        Catch ex As Exception
            LogError.Write(ex, "GetAssociatedCompaniesText")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Joins the names of companies linked to the opportunity itself, unlike
    ''' GetAssociatedContactsCompanyTextMutable, which goes through its contacts.
    ''' </summary>
    Public Shared Function GetAssociatedCompaniesTextMutable(ByVal HostFramework As Act.Framework.ActFramework, ByVal cOpportunity As Opportunity) As String
        Try
            Dim m_Name As String = String.Empty

            Dim asCriteria() As Object = New Object(0) {}
            asCriteria(0) = Nothing

            Dim m_cCompanyList As CompanyList = cOpportunity.GetCompanies(Nothing)

            If Not m_cCompanyList Is Nothing Then

                For Each cCompany As Company In m_cCompanyList
                    If m_Name = String.Empty Then
                        m_Name = cCompany.Name
                    Else
                        m_Name = m_Name & ", " & cCompany.Name
                    End If
                Next
            End If

            Return m_Name
        Catch ex As Exception
            LogError.Write(ex, "GetAssociatedCompaniesTextMutable")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Deletes every row whose "ParentID" equals the opportunity's ID and commits the deletion. A
    ''' Nothing opportunity returns at once; a DBNull "ParentID" makes the Guid conversion throw,
    ''' and with no handler here the exception reaches the caller.
    ''' </summary>
    Public Shared Sub RemoveProductRows(ByRef cDataTable As System.Data.DataTable, ByRef cOpportunity As Opportunity)
        Dim cGuid As New Guid
        If cOpportunity Is Nothing Then Exit Sub
        ' Select() with no filter returns a snapshot array of the rows, so deleting rows while
        ' looping does not alter the collection being enumerated.
        For Each r As System.Data.DataRow In cDataTable.Select()
            If CType(r("ParentID"), Guid) = cOpportunity.ID Then
                r.Delete()
            End If
        Next
        ' AcceptChanges removes the deleted rows for good, but it also commits every other pending
        ' change in the table, so earlier edits lose their Added or Modified row state.
        cDataTable.AcceptChanges()
    End Sub
    ''' <summary>
    ''' Fills one product row from an opportunity product: fixed columns read by property name
    ''' through CallByName, then custom fields from the product manager's descriptors. BeginEdit and
    ''' EndEdit group the writes into one edit; any exception outside the inner handler is rethrown
    ''' to the caller.
    ''' </summary>
    Public Shared Sub PopulateProductRowGridExMutable(ByVal HostFramework As Act.Framework.ActFramework, ByRef cProductRow As System.Data.DataRow, ByRef cOpportunity As Opportunity, ByVal cProduct As OpportunityProduct, ByVal Position As Int32)
        Try
            cProductRow.BeginEdit()
            ' "ParentID" is the column RemoveProductRows matches on. "OpportunityID" and
            ' "ProductID" are set here and set again from the product's own properties below, so
            ' these values remain if the inner block fails first.
            cProductRow("ParentID") = cOpportunity.ID
            cProductRow("OpportunityID") = cOpportunity.ID
            cProductRow("ProductID") = cProduct.ID
            cProductRow("Position") = Position

            ' The writes run in order, so a failure such as a missing "Discount" column leaves
            ' that column and all later ones unset, but it is only logged and the custom-field
            ' loop still runs.
            Try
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
                ' "SubTotal" takes the product's Total, and "AdjustedPrice" repeats DiscountPrice.
                cProductRow("SubTotal") = CallByName(cProduct, "Total", CallType.Get)
                cProductRow("AdjustedPrice") = CallByName(cProduct, "DiscountPrice", CallType.Get)
            Catch cException As Exception
                LogError.Write(cException, "PopulateProductRowGridEx")
            End Try

            For Each cField As MutableEntityFieldDescriptor In CType(HostFramework.Products.OpportunityProductManager, CustomEntityManager(Of OpportunityProduct)).GetMutableEntityFieldDescriptors
                ' Custom fields are matched to columns by descriptor Name, not Alias or
                ' DisplayName, and fields without a column are skipped.
                If Not cProductRow.Table.Columns(cField.Name) Is Nothing Then

                    ' Only columns still DBNull are filled, so values written above take
                    ' precedence over custom fields of the same name.
                    If cProductRow(cField.Name) Is DBNull.Value Then
                        cProductRow(cField.Name) = cField.GetValue(cProduct)
                    End If

                End If

            Next
            cProductRow.EndEdit()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Same fixed columns as PopulateProductRowGridExMutable but with no inner handler, no
    ''' "AdjustedPrice" and no custom fields; the first failing column stops the fill and the
    ''' exception reaches the caller.
    ''' </summary>
    Public Shared Sub PopulateProductRowGridEx(ByRef cProductRow As System.Data.DataRow, ByRef cOpportunity As Opportunity, ByVal cProduct As OpportunityProduct, ByVal Position As Int32)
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
            cProductRow("SubTotal") = CallByName(cProduct, "Total", CallType.Get)

            cProductRow.EndEdit()

        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Prepares a row for a new line item from a catalog product, with quantity 1 and no discount.
    ''' A product priced 25 gives Price 25, DiscountPrice 25 and SubTotal 25.
    ''' </summary>
    Friend Shared Sub PopulateProductNewRowGridEx(ByRef cProductRow As System.Data.DataRow, ByRef cOpportunity As Opportunity, ByVal cProduct As Product, ByVal Position As Int32)
        Try
            cProductRow.BeginEdit()
            ' With no opportunity, "ParentID" and "OpportunityID" keep their current values, so
            ' RemoveProductRows will not match this row by an opportunity's ID.
            If Not cOpportunity Is Nothing Then
                cProductRow("ParentID") = cOpportunity.ID
                cProductRow("OpportunityID") = cOpportunity.ID
            End If
            cProductRow("Position") = Position
            If Not cProduct Is Nothing Then
                cProductRow("ProductID") = cProduct.ID
                cProductRow("Cost") = cProduct.Cost
                cProductRow("CreateDate") = cProduct.CreateDate
                cProductRow("Discount") = 0
                cProductRow("DiscountPrice") = cProduct.Price
                cProductRow("EditDate") = cProduct.EditDate
                cProductRow("ID") = cProduct.ID
                cProductRow("ItemNumber") = cProduct.ItemNumber
                cProductRow("Name") = cProduct.Name
                cProductRow("Price") = cProduct.Price
                cProductRow("ProductID") = cProduct.ID
                cProductRow("Quantity") = 1D
                ' SubTotal equals Price times the quantity of 1 set just above, with no discount
                ' applied.
                cProductRow("SubTotal") = cProduct.Price * 1D
            Else
                ' Without a product the row gets fixed values: Cost 0, Price 1, SubTotal 1,
                ' today's date for both dates, a new Guid for ID, and "ProductID" left unset.
                cProductRow("Cost") = 0
                cProductRow("CreateDate") = Now.Date
                cProductRow("Discount") = 0
                cProductRow("DiscountPrice") = 0
                cProductRow("EditDate") = Now.Date
                cProductRow("ID") = New Guid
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
    ''' Returns the current local time as a short time string in the current culture, for example
    ''' "3:45 PM" under en-US, not a date.
    ''' </summary>
    Public Shared Function GetDate() As String
        Return Now.ToShortTimeString
    End Function

    ''' <summary>
    ''' Shows a message box and returns sEmptyReturnStringValue unchanged, whatever the property
    ''' name, opportunity or contact.
    ''' </summary>
    Public Shared Function GetValue(ByVal HostFramework As Act.Framework.ActFramework, ByVal PropertyName As String, ByVal CurrentOpportunity As Opportunity, ByVal cContact As Contact, ByVal sEmptyReturnStringValue As String) As String
        MessageBox.Show("Unsupported feature: GetValue")

        Return sEmptyReturnStringValue
    End Function

End Class
