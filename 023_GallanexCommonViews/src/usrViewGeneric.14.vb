' Builds an SQL-style ORDER BY clause for the generic view from the sort order the ACT host
' currently applies, so a query against the view can follow the host's ordering. The one read-only
' property branches first on the host application type and then on the table. It reads sort
' criteria either from the host's ApplicationState lists (companies, contacts, groups,
' opportunities) or from sort collections held on this control (history, notes, products, custom
' table). Each branch walks the SortCriteria in order and turns each accepted field descriptor
' into a bracketed column name followed by ASC or DESC. It joins these with commas and adds "ORDER
' BY " only when at least one column was written, returns an empty string when there is nothing to
' sort by, and logs errors rather than throwing them.
Option Strict Off
Option Explicit On

Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.ACTData
Imports Act.UI
Imports Act.Framework
Imports Act.Framework.ACTCompany
Imports Act.Framework.ACTContact
Imports Act.Framework.ACTCommon
Imports Act.Framework.ACTOpportunity
Imports Act.Framework.ACTResults
Imports Act.Framework.ACTNote
Imports Act.Shared
Imports Act.Framework.ACTGroup
Imports Act.Framework.ACTCustomentity
Imports Act.Framework.ACTResult

Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl


#Region " Fields "

#End Region

#Region " Private Methods "

    ''' <summary>
    ''' Returns either "ORDER BY ..." or an empty string. The table branch is chosen from the
    ''' control's HostTableName member, so the caller must have set HostApplicationType,
    ''' HostTableName and, for ACT hosts, HostApplication before reading the property.
    ''' </summary>
    Private ReadOnly Property GetOrderStringFromACT(ByVal CurrentHostTableName As Gallanex.Common.Classes.ACTData.ACTTableName) As String

        Get
            ' Any exception raised while building the clause is caught below and logged. The Get
            ' then ends without a Return, so in that case the caller receives Nothing rather than
            ' an empty string.
            Try
                ' Accumulator shared by every branch. It stays empty until the first accepted
                ' criterion, and that emptiness decides both whether a ", " separator goes in
                ' front of the next column and whether "ORDER BY " is added at the end.
                Dim OutString As String = String.Empty

                ' Only the ACT host produces a clause. Any host type other than the two listed
                ' leaves this Select untouched and reaches the final Return with the accumulator
                ' still empty.
                Select Case Me.HostApplicationType

                    Case HostApplicationType.GallanexProduct
                        ' A Gallanex product host has no host sort state to copy, so there is no
                        ' ordering.
                        Return OutString

                    Case HostApplicationType.ACTApplication

                        Select Case HostTableName
                            ' In VB an empty Case body does nothing and does not fall through into
                            ' the next Case. Awarded_Contract therefore leaves the Select and
                            ' returns the empty accumulator at the end of the Get.
                            Case Gallanex.Common.Classes.ACTData.ACTTableName.Awarded_Contract
                            Case Gallanex.Common.Classes.ACTData.ACTTableName.Closed_Lost_Opportunity
                                Return String.Empty
                            Case Gallanex.Common.Classes.ACTData.ACTTableName.Company
                                ' No current company list means the host has nothing displayed to
                                ' mirror, so there is no clause.
                                If HostApplication.ApplicationState.CurrentCompanyList Is Nothing Then
                                    Return OutString
                                Else
                                    ' A list with no sort criteria also gives no ordering.
                                    ' Returning here keeps the For Each from running over Nothing.
                                    If HostApplication.ApplicationState.CurrentCompanyList.SortCriteria Is Nothing Then Return String.Empty
                                    ' Criteria are visited in the host's own priority order, so
                                    ' the first entry becomes the primary key of the clause and
                                    ' later entries only break ties.
                                    For Each S As Act.Shared.Collections.SortCriteria In HostApplication.ApplicationState.CurrentCompanyList.SortCriteria
                                        Dim ColName As String = String.Empty
                                        ' Only company field descriptors add a column. Criteria on
                                        ' any other descriptor type are skipped without notice, so
                                        ' a list sorted only on such fields yields an empty
                                        ' string.
                                        If TypeOf S.Property Is Act.Framework.Companies.CompanyFieldDescriptor Then
                                            ' The field's Alias is used as the column name when it
                                            ' is set. DisplayName is used only when Alias is
                                            ' Nothing.
                                            If CType(S.Property, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).Alias Is Nothing Then
                                                ColName = CType(S.Property, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).DisplayName
                                            Else
                                                ColName = CType(S.Property, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).Alias
                                            End If
                                            ' Replace doubles any "]" so a name containing a
                                            ' bracket stays inside one bracketed identifier: "A]B"
                                            ' becomes "[COMPANY A]]B]". Example: Company
                                            ' ascending, then City descending, gives " [COMPANY
                                            ' Company] ASC ,  [COMPANY City]  DESC ". IIf returns
                                            ' Object, hence the .ToString calls.
                                            OutString += IIf(OutString = String.Empty, "", ", ").ToString & " [COMPANY " & Replace(ColName, "]", "]]") & "] " & IIf(S.Order = System.ComponentModel.ListSortDirection.Ascending, "ASC ", " DESC ").ToString
                                        End If
                                    Next
                                    ' The keyword is added only when at least one criterion was
                                    ' accepted. An empty result then means "no ORDER BY" to the
                                    ' caller instead of a bare keyword.
                                    If OutString <> String.Empty Then
                                        Return "ORDER BY " & OutString
                                    Else
                                        Return OutString
                                    End If
                                End If

                            ' The contact branch follows the company pattern but writes a
                            ' table-qualified "[CONTACT].[name]" instead of a single "[CONTACT
                            ' name]" identifier.
                            Case Gallanex.Common.Classes.ACTData.ACTTableName.Contact
                                If HostApplication.ApplicationState.CurrentContactList Is Nothing Then
                                    Return String.Empty
                                Else
                                    If HostApplication.ApplicationState.CurrentContactList.SortCriteria Is Nothing Then Return String.Empty
                                    For Each S As Act.Shared.Collections.SortCriteria In HostApplication.ApplicationState.CurrentContactList.SortCriteria
                                        Dim ColName As String = String.Empty
                                        ' Only contact field descriptors are accepted here. A sort
                                        ' on a field of any other descriptor type adds nothing.
                                        If TypeOf S.Property Is Act.Framework.Contacts.ContactFieldDescriptor Then
                                            If CType(S.Property, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).Alias Is Nothing Then
                                                ColName = CType(S.Property, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).DisplayName
                                            Else
                                                ColName = CType(S.Property, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).Alias
                                            End If
                                            ' Example: Last Name descending gives "
                                            ' [CONTACT].[Last Name]  DESC ", which becomes "ORDER
                                            ' BY  [CONTACT].[Last Name]  DESC " if it is the only
                                            ' criterion.
                                            OutString += IIf(OutString = String.Empty, "", ", ").ToString & " [CONTACT].[" & Replace(ColName, "]", "]]") & "] " & IIf(S.Order = System.ComponentModel.ListSortDirection.Ascending, "ASC ", " DESC ").ToString
                                        End If
                                    Next
                                    If OutString <> String.Empty Then
                                        Return "ORDER BY " & OutString
                                    Else
                                        Return String.Empty
                                    End If
                                End If

                            ' Custom_Table has an empty body, so like Awarded_Contract it ends
                            ' with the empty accumulator and no clause.
                            Case Gallanex.Common.Classes.ACTData.ACTTableName.Custom_Table
                            Case Gallanex.Common.Classes.ACTData.ACTTableName.Group
                                ' The group branch repeats the company pattern against the host's
                                ' current group list, writing "[GROUP name]" identifiers.
                                If HostApplication.ApplicationState.CurrentGroupList Is Nothing Then
                                    Return String.Empty
                                Else
                                    If HostApplication.ApplicationState.CurrentGroupList.SortCriteria Is Nothing Then Return String.Empty
                                    For Each S As Act.Shared.Collections.SortCriteria In HostApplication.ApplicationState.CurrentGroupList.SortCriteria
                                        Dim ColName As String = String.Empty
                                        ' Only group field descriptors contribute. Other
                                        ' descriptor types in the group sort are skipped.
                                        If TypeOf S.Property Is Act.Framework.Groups.GroupFieldDescriptor Then
                                            If CType(S.Property, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).Alias Is Nothing Then
                                                ColName = CType(S.Property, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).DisplayName
                                            Else
                                                ColName = CType(S.Property, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).Alias
                                            End If
                                            OutString += IIf(OutString = String.Empty, "", ", ").ToString & " [GROUP " & Replace(ColName, "]", "]]") & "] " & IIf(S.Order = System.ComponentModel.ListSortDirection.Ascending, "ASC ", " DESC ").ToString
                                        End If
                                    Next
                                    If OutString <> String.Empty Then
                                        Return "ORDER BY " & OutString
                                    Else
                                        Return String.Empty
                                    End If
                                End If

                            Case Gallanex.Common.Classes.ACTData.ACTTableName.History
                                ' History sort comes from this control's CurrentHistorySort, not
                                ' from host state. There is no separate SortCriteria check because
                                ' the collection itself is iterated.
                                If Me.CurrentHistorySort Is Nothing Then
                                    Return String.Empty
                                Else
                                    For Each S As Act.Shared.Collections.SortCriteria In Me.CurrentHistorySort
                                        Dim ColName As String = String.Empty
                                        ' History columns are named by DisplayName only; Alias is
                                        ' not consulted in this branch.
                                        If TypeOf S.Property Is Act.Framework.Histories.HistoryFieldDescriptor Then
                                            ColName = CType(S.Property, Act.Framework.Histories.HistoryFieldDescriptor).DisplayName
                                            ' Both sides are upper-cased, so the match ignores
                                            ' case. A display name not listed falls to the empty
                                            ' Case Else and is used unchanged as the column name.
                                            Select Case ColName.ToUpper
                                                Case "Creation Date".ToUpper
                                                    ColName = "CREATE_DATE"
                                                Case "Edit Date".ToUpper
                                                    ColName = "EDIT_DATE"
                                                Case "End Date".ToUpper
                                                    ColName = "END_DATE_TIME"
                                                Case "Result".ToUpper
                                                    ' The "Result" display column sorts on the
                                                    ' HISTORY_TYPE column.
                                                    ColName = "HISTORY_TYPE"
                                                Case "Record Manager".ToUpper
                                                    ColName = "RECORD_MANAGER"
                                                Case "Date".ToUpper
                                                    ColName = "START_DATE_TIME"
                                                Case Else
                                            End Select
                                            ' Columns here carry no table prefix. Example: Date
                                            ' ascending gives " [START_DATE_TIME] ASC ".
                                            OutString += IIf(OutString = String.Empty, "", ", ").ToString & " [" & Replace(ColName, "]", "]]") & "] " & IIf(S.Order = System.ComponentModel.ListSortDirection.Ascending, "ASC ", " DESC ").ToString
                                        End If
                                    Next
                                    If OutString <> String.Empty Then
                                        Return "ORDER BY " & OutString
                                    Else
                                        Return String.Empty
                                    End If
                                End If


                            Case Gallanex.Common.Classes.ACTData.ACTTableName.Note
                                ' The note sort is read from this control's CurrentNoteSort,
                                ' following the same pattern as history.
                                If Me.CurrentNoteSort Is Nothing Then
                                    Return String.Empty
                                Else
                                    For Each S As Act.Shared.Collections.SortCriteria In Me.CurrentNoteSort
                                        Dim ColName As String = String.Empty
                                        If TypeOf S.Property Is Act.Framework.Notes.NoteFieldDescriptor Then
                                            ColName = CType(S.Property, Act.Framework.Notes.NoteFieldDescriptor).DisplayName
                                            ' The match ignores case, and any unlisted note
                                            ' display name is kept as the column name.
                                            Select Case ColName.ToUpper
                                                Case "Create Date".ToUpper
                                                    ColName = "CREATE_DATE"
                                                Case "Edit Date".ToUpper
                                                    ColName = "EDIT_DATE"
                                                Case "Created By".ToUpper
                                                    ColName = "RECORD_CREATOR"
                                                Case "Record Manager".ToUpper
                                                    ColName = "RECORD_MANAGER"
                                                Case "Date".ToUpper
                                                    ' The "Date" display column maps to NOTE_DATE, and
                                                    ' the separate "Create Date" maps to CREATE_DATE.
                                                    ColName = "NOTE_DATE"
                                                Case "Regarding".ToUpper
                                                    ' "Regarding" sorts on the NOTE column itself.
                                                    ColName = "NOTE"
                                                Case Else
                                            End Select
                                            ' Unprefixed, as in the history branch. Example:
                                            ' Created By descending gives " [RECORD_CREATOR]  DESC
                                            ' ".
                                            OutString += IIf(OutString = String.Empty, "", ", ").ToString & " [" & Replace(ColName, "]", "]]") & "] " & IIf(S.Order = System.ComponentModel.ListSortDirection.Ascending, "ASC ", " DESC ").ToString
                                        End If

                                    Next
                                    If OutString <> String.Empty Then
                                        Return "ORDER BY " & OutString
                                    Else
                                        Return String.Empty
                                    End If
                                End If

                            Case Gallanex.Common.Classes.ACTData.ACTTableName.Opportunity
                                ' The opportunity branch takes its criteria from the host's
                                ' current opportunity list.
                                If HostApplication.ApplicationState.CurrentOpportunities Is Nothing Then
                                    Return String.Empty
                                Else
                                    If HostApplication.ApplicationState.CurrentOpportunities.SortCriteria Is Nothing Then Return String.Empty
                                    For Each S As Act.Shared.Collections.SortCriteria In HostApplication.ApplicationState.CurrentOpportunities.SortCriteria
                                        Dim ColName As String = String.Empty
                                        Dim tn As String
                                        ' Any mutable entity field descriptor is accepted, not
                                        ' just opportunity fields, because the prefix is worked
                                        ' out per field from its own table below.
                                        If TypeOf S.Property Is Act.Framework.MutableEntities.MutableEntityFieldDescriptor Then
                                            If CType(S.Property, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).Alias Is Nothing Then
                                                ColName = CType(S.Property, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).DisplayName
                                            Else
                                                ColName = CType(S.Property, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).Alias
                                            End If
                                            ' Default prefix, used for opportunity fields and for
                                            ' any table not listed below.
                                            tn = "OPPORTUNITY"
                                            ' The descriptor's TableName text is compared with the
                                            ' names of the ACTTableName members. A contact field
                                            ' therefore sorts as "[CONTACT name]", and unmatched
                                            ' tables keep OPPORTUNITY.
                                            Select Case CType(S.Property, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).TableName.ToString

                                                Case ACTTableName.Company.ToString
                                                    tn = "COMPANY"
                                                Case ACTTableName.Contact.ToString
                                                    tn = "CONTACT"
                                                Case ACTTableName.Group.ToString
                                                    tn = "GROUP"
                                                Case Else
                                                    tn = "OPPORTUNITY"
                                            End Select
                                            ' Example: a contact City field ascending, then an
                                            ' opportunity Status field descending, gives "
                                            ' [CONTACT City] ASC ,  [OPPORTUNITY Status]  DESC ".
                                            OutString += IIf(OutString = String.Empty, "", ", ").ToString & " [" & tn & " " & Replace(ColName, "]", "]]") & "] " & IIf(S.Order = System.ComponentModel.ListSortDirection.Ascending, "ASC ", " DESC ").ToString
                                        End If
                                    Next
                                    If OutString <> String.Empty Then
                                        Return "ORDER BY " & OutString
                                    Else
                                        Return String.Empty
                                    End If
                                End If

                            Case Gallanex.Common.Classes.ACTData.ACTTableName.Product_Service
                                ' Product rows are sorted by this control's
                                ' CurrentProduct_ServiceSort rather than host state.
                                If CurrentProduct_ServiceSort Is Nothing Then
                                    Return String.Empty
                                Else
                                    For Each S As Act.Shared.Collections.SortCriteria In CurrentProduct_ServiceSort
                                        Dim ColName As String = String.Empty
                                        ' For custom entity descriptors, known product display
                                        ' names map to fixed product column identifiers. Those
                                        ' fixed names are written without bracket escaping because
                                        ' they are literals.
                                        If TypeOf S.Property Is Act.Framework.CustomEntities.CustomEntityFieldDescriptor Then
                                            ColName = CType(S.Property, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).DisplayName
                                            Select Case ColName.ToUpper
                                                Case "Product Type".ToUpper
                                                    OutString += IIf(OutString = String.Empty, "", ", ").ToString & " [PRODUCT_SERVICE TYPE]" & IIf(S.Order = System.ComponentModel.ListSortDirection.Ascending, "ASC ", " DESC ").ToString
                                                Case "Product Name".ToUpper
                                                    OutString += IIf(OutString = String.Empty, "", ", ").ToString & " [PRODUCT_SERVICE NAME]" & IIf(S.Order = System.ComponentModel.ListSortDirection.Ascending, "ASC ", " DESC ").ToString
                                                ' The literal is already upper case, so the case
                                                ' compares against "PRODUCT ITEM #" directly.
                                                Case "PRODUCT ITEM #".ToUpper
                                                    OutString += IIf(OutString = String.Empty, "", ", ").ToString & " [PRODUCT_SERVICE Item #]" & IIf(S.Order = System.ComponentModel.ListSortDirection.Ascending, "ASC ", " DESC ").ToString
                                                Case "Product Quantity".ToUpper
                                                    OutString += IIf(OutString = String.Empty, "", ", ").ToString & " [PRODUCT_SERVICE Quantity]" & IIf(S.Order = System.ComponentModel.ListSortDirection.Ascending, "ASC ", " DESC ").ToString
                                                Case "Product Cost".ToUpper
                                                    OutString += IIf(OutString = String.Empty, "", ", ").ToString & " [PRODUCT_SERVICE Cost]" & IIf(S.Order = System.ComponentModel.ListSortDirection.Ascending, "ASC ", " DESC ").ToString
                                                Case "Product Price".ToUpper
                                                    OutString += IIf(OutString = String.Empty, "", ", ").ToString & " [PRODUCT_SERVICE Price]" & IIf(S.Order = System.ComponentModel.ListSortDirection.Ascending, "ASC ", " DESC ").ToString
                                                Case "Product Adjusted Price".ToUpper
                                                    OutString += IIf(OutString = String.Empty, "", ", ").ToString & " [PRODUCT_SERVICE Adjusted Price]" & IIf(S.Order = System.ComponentModel.ListSortDirection.Ascending, "ASC ", " DESC ").ToString
                                                Case "Product Discount".ToUpper
                                                    OutString += IIf(OutString = String.Empty, "", ", ").ToString & " [PRODUCT_SERVICE Discount]" & IIf(S.Order = System.ComponentModel.ListSortDirection.Ascending, "ASC ", " DESC ").ToString
                                                Case "Product Extended Amount".ToUpper
                                                    ' The extended amount display field sorts on the
                                                    ' Subtotal column.
                                                    OutString += IIf(OutString = String.Empty, "", ", ").ToString & " [PRODUCT_SERVICE Subtotal]" & IIf(S.Order = System.ComponentModel.ListSortDirection.Ascending, "ASC ", " DESC ").ToString

                                                Case Else
                                                    ' Any other product field falls back to
                                                    ' alias-or-display-name with escaping, in the same
                                                    ' "[PRODUCT_SERVICE name]" form as the fixed names.
                                                    If CType(S.Property, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).Alias Is Nothing Then
                                                        ColName = CType(S.Property, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).DisplayName
                                                    Else
                                                        ColName = CType(S.Property, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).Alias
                                                    End If
                                                    OutString += IIf(OutString = String.Empty, "", ", ").ToString & " [PRODUCT_SERVICE " & Replace(ColName, "]", "]]") & "] " & IIf(S.Order = System.ComponentModel.ListSortDirection.Ascending, "ASC ", " DESC ").ToString
                                            End Select

                                        ElseIf TypeOf S.Property Is Act.Framework.Opportunities.OpportunityFieldDescriptor Then
                                            ' Opportunity fields shown in the product list are
                                            ' written table-qualified as "[OPPORTUNITY].[name]".
                                            ' Plain PropertyDescriptor criteria in the next branch
                                            ' add nothing.
                                            If CType(S.Property, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).Alias Is Nothing Then
                                                ColName = CType(S.Property, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).DisplayName
                                            Else
                                                ColName = CType(S.Property, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).Alias
                                            End If
                                            OutString += IIf(OutString = String.Empty, "", ", ").ToString & " [OPPORTUNITY].[" & Replace(ColName, "]", "]]") & "] " & IIf(S.Order = System.ComponentModel.ListSortDirection.Ascending, "ASC ", " DESC ").ToString

                                        ElseIf TypeOf S.Property Is System.ComponentModel.PropertyDescriptor Then

                                        End If

                                    Next
                                    ' A collection whose criteria all went unmatched still gives
                                    ' an empty string, not a bare "ORDER BY".
                                    If OutString <> String.Empty Then
                                        Return "ORDER BY " & OutString
                                    Else
                                        Return String.Empty
                                    End If

                                End If

                            Case Gallanex.Common.Classes.ACTData.ACTTableName.Trade_Show
                                ' Trade_Show reads CustomTableSortCriteria. Unlike the other
                                ' branches, a Nothing collection does not return early; it just
                                ' skips the loop and reaches the emptiness check below.
                                If Not CustomTableSortCriteria Is Nothing Then
                                    For Each F As Act.Shared.Collections.SortCriteria In CustomTableSortCriteria
                                        ' The ElseIf chain stops at the first type that matches,
                                        ' and only the contact test has a body. Custom entity,
                                        ' company, group, opportunity and other mutable
                                        ' descriptors are caught by empty branches and add no
                                        ' column.
                                        If TypeOf F.Property Is Act.Framework.CustomEntities.CustomEntityFieldDescriptor Then
                                        ElseIf TypeOf F.Property Is Act.Framework.Contacts.ContactFieldDescriptor Then
                                            Dim ColName As String = String.Empty
                                            If CType(F.Property, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).Alias Is Nothing Then
                                                ColName = CType(F.Property, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).DisplayName
                                            Else
                                                ColName = CType(F.Property, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).Alias
                                            End If
                                            ' Contact columns in this branch take the form
                                            ' "[CONTACT]. [name]". Example: Last Name ascending
                                            ' gives " [CONTACT]. [Last Name] ASC ".
                                            OutString += IIf(OutString = String.Empty, "", ", ").ToString & " [CONTACT]. [" & Replace(ColName, "]", "]]") & "] " & IIf(F.Order = System.ComponentModel.ListSortDirection.Ascending, "ASC ", " DESC ").ToString
                                        ElseIf TypeOf F.Property Is Act.Framework.Companies.CompanyFieldDescriptor Then
                                        ElseIf TypeOf F.Property Is Act.Framework.Groups.GroupFieldDescriptor Then
                                        ElseIf TypeOf F.Property Is Act.Framework.Opportunities.OpportunityFieldDescriptor Then
                                        ElseIf TypeOf F.Property Is Act.Framework.MutableEntities.MutableEntityFieldDescriptor Then

                                        End If
                                    Next
                                End If

                                ' This check serves both the case where no criteria collection
                                ' exists and the case where it held no contact fields.
                                If OutString <> String.Empty Then
                                    Return "ORDER BY " & OutString
                                Else
                                    Return String.Empty
                                End If

                        End Select


                End Select

                ' Reached by host types with no branch and by the table cases with empty bodies.
                ' OutString is still empty at this point.
                Return OutString
            Catch ex As Exception
                ' The error is logged under the text "GetOrderStringFromUI", which is the label to
                ' search for in the log. Execution then falls off the end of the Get.
                LogError.Write(ex, "GetOrderStringFromUI")
            End Try

        End Get
    End Property


#End Region

End Class
