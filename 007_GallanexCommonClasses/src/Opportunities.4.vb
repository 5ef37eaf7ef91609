' Copies one Act opportunity into a DataRow that backs a Janus GridEX grid, section by section,
' inside a single BeginEdit/EndEdit pair. Flags choose which sections run. Contact, company and
' group values are joined into comma lists for grid columns whose DataMember carries that entity
' prefix, activities are tallied into counts, durations and dates, and product line items are
' summed and listed. System fields, the gross-margin percentage and the custom-field pass run on
' every call. The fixed "OPPORTUNITY ..." columns written by the activity, system-field and
' product sections are not created here, so the row's table must already hold them. An exception
' that leaves any section cancels the edit, so the row's values roll back.
Imports Act.Framework
Imports Act.Shared
Imports Act.Common
Imports Act.Framework.Base
Imports System.Text.RegularExpressions
Imports Act.Framework.Email
Imports Act.Framework.Activities
Imports Act.Framework.Dataviews
Imports Act.Framework.ComponentModel
Imports Gallanex.Common.Utilities

Imports Act.Framework.Base.BuiltInFields
Imports Act.Framework.Base.BuiltInFields.Opportunity
Imports Act.Framework.Base.BuiltInFields.Opportunity.OpportunityProduct


Partial Public Class Opportunities

#Region "PopulateOpportunityRowGridExMutable"
    ''' <summary>
    ''' Each related-entity section reads m_Grid's root-table columns to pick its targets. Contacts
    ''' take only visible columns, while companies and groups also take hidden columns whose
    ''' DataMember occurs inside sDataMembers. cRow is changed in place; neither cRow nor
    ''' cOpportunity is reassigned, despite being passed ByRef.
    ''' </summary>
    Public Shared Sub PopulateOpportunityRowGridExMutable(ByVal HostFramework As Act.Framework.ActFramework, _
            ByRef cRow As DataRow, _
            ByRef cOpportunity As Act.Framework.Opportunities.Opportunity, _
            ByVal m_Grid As Janus.Windows.GridEX.GridEX, _
            ByVal sDataMembers As String, _
            ByVal RTFBox As System.Windows.Forms.RichTextBox, _
            ByVal lPullActivities As Boolean, _
            ByVal lPullAssociatedGroups As Boolean, _
            ByVal lPullAssociatedCompanies As Boolean, _
            ByVal lPullProductInfo As Boolean, _
            ByVal lPullContacts As Boolean, _
            ByVal lPullCompanies As Boolean, _
            ByVal lPullGroups As Boolean)

        ' Defers change notification and validation until EndEdit at the end; an exception thrown
        ' from a section cancels the edit before it propagates.
        cRow.BeginEdit()
        Try

        'MUTABLE:  ASSOCIATED_WITH
        If lPullContacts = True Then
            Try
                Dim cCollection As Act.Framework.Contacts.ContactList = cOpportunity.GetContacts(Nothing)
                Dim cCurrentString As String = String.Empty
                For Each cColumn As Janus.Windows.GridEX.GridEXColumn In m_Grid.RootTable.Columns
                    ' A column must be visible, have a DataMember starting with "CONTACT " in any
                    ' letter case, and carry a ContactFieldDescriptor in its Tag. The descriptor
                    ' comes from the column itself, not from a lookup by name.
                    If cColumn.Visible = True AndAlso cColumn.DataMember.ToString.ToUpper.StartsWith("CONTACT ") = True AndAlso TypeOf (cColumn.Tag) Is Act.Framework.Contacts.ContactFieldDescriptor Then
                        Dim cFieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor = cColumn.Tag
                        cCurrentString = String.Empty
                        ' A date field is written straight to the cell for each contact, so the
                        ' last contact whose value assigns without error wins. Other field types
                        ' accumulate in cCurrentString.
                        For Each cContact As Act.Framework.Contacts.Contact In cCollection
                            If cFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.Date Then
                                Try
                                    cRow(cColumn.DataMember) = cFieldDescriptor.GetValue(cContact)
                                Catch ex As Exception
                                End Try
                            Else
                                Dim sValue As String = cFieldDescriptor.GetValue(cContact)
                                If Not sValue Is Nothing Then
                                    ' Joins values with commas. A null value still adds a
                                    ' separator once the string is non-empty, but leading nulls
                                    ' vanish because the IIf still sees an empty string: values
                                    ' Nothing, "A", Nothing, "C" give "A,,C".
                                    cCurrentString = cCurrentString + IIf(cCurrentString = String.Empty, "", ",") + sValue
                                Else
                                    cCurrentString = cCurrentString + IIf(cCurrentString = String.Empty, "", ",") + String.Empty
                                End If
                            End If
                        Next

                        ' Adds the column as String to the whole table when it is missing, so
                        ' every other row gains it too, holding DBNull.
                        If cRow.Table.Columns(cColumn.DataMember) Is Nothing Then cRow.Table.Columns.Add(cColumn.DataMember, System.Type.GetType("System.String"))
                        Try
                            ' Written once, after all contacts. An empty result (no contacts, or a
                            ' date field) is stored as empty text, and becomes DBNull only if the
                            ' column rejects it.
                            cRow(cColumn.DataMember) = cCurrentString
                        Catch ex As Exception
                            cRow(cColumn.DataMember) = DBNull.Value
                        End Try
                    End If
                Next
            Catch ex As Exception
                ' Replaces the caught exception with a fixed message, which reaches the outer
                ' Catch and cancels the row edit.
                Throw New Exception("PopulateOpportunityRowGridEx: lPullContacts.")
            End Try
        End If

        'PULL COMPANY INFORMATION
        If lPullCompanies = True Then
            Try
                For Each cColumn As Janus.Windows.GridEX.GridEXColumn In m_Grid.RootTable.Columns
                    ' Unlike the contacts pass, a hidden column also qualifies when its DataMember
                    ' appears anywhere inside sDataMembers, tested as a substring.
                    If cColumn.Visible Or sDataMembers.IndexOf(cColumn.DataMember) > -1 Then
                        'REMOVE ANY REFERENECES TO CUSTOM ENTITIES EXCEPT FOR CONTACTS/COMPANY INFORMATION
                        If cColumn.DataMember.ToString.ToUpper.StartsWith("COMPANY ".ToUpper) = True Then
                            ' The descriptor is looked up by the column's DataMember; columns with
                            ' no matching company field are skipped.
                            Dim cFieldDescriptor As Act.Framework.Companies.CompanyFieldDescriptor = Companies.GetCompanyFieldDescriptorByANY(cColumn.DataMember, HostFramework)
                            If Not cFieldDescriptor Is Nothing Then
                                Dim cCurrentString As String = String.Empty

                                For Each cCompany As Act.Framework.Companies.Company In cOpportunity.GetCompanies(Nothing)
                                    If cFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.Date Then
                                        Try
                                            cRow(cColumn.DataMember) = cFieldDescriptor.GetValue(cCompany)
                                        Catch ex As Exception
                                        End Try
                                    Else
                                        Dim sValue As String = cFieldDescriptor.GetValue(cCompany)
                                        If Not sValue Is Nothing Then
                                            cCurrentString = cCurrentString + IIf(cCurrentString = String.Empty, "", ",") + cFieldDescriptor.GetValue(cCompany).ToString
                                        Else
                                            cCurrentString = cCurrentString + IIf(cCurrentString = String.Empty, "", ",") + String.Empty
                                        End If

                                        ' The cell is rewritten after every company with the
                                        ' running list, so it ends holding the full join. A join
                                        ' that is still empty becomes DBNull, and with no
                                        ' companies the cell is left as it was.
                                        If cRow.Table.Columns(cColumn.DataMember) Is Nothing Then cRow.Table.Columns.Add(cColumn.DataMember, System.Type.GetType("System.String"))
                                        Try
                                            If cCurrentString = String.Empty Then
                                                cRow(cColumn.DataMember) = DBNull.Value
                                            Else
                                                cRow(cColumn.DataMember) = cCurrentString
                                            End If
                                        Catch ex As Exception
                                            cRow(cColumn.DataMember) = DBNull.Value
                                        End Try
                                    End If
                                Next
                            End If
                        End If
                    End If
                Next
            Catch ex As Exception
                ' Any failure in the company section reaches the outer Catch as this new exception
                ' and cancels the row edit.
                Throw New Exception("PopulateOpportunityRowGridEx: lPullContacts.")
            End Try
        End If

        'PULL GROUP INFORMATION
        If lPullGroups = True Then
            Try
                For Each cColumn As Janus.Windows.GridEX.GridEXColumn In m_Grid.RootTable.Columns
                    ' Same selection and accumulation rules as the company pass, applied to
                    ' columns whose DataMember starts with "GROUP " and to the opportunity's
                    ' groups.
                    If cColumn.Visible Or sDataMembers.IndexOf(cColumn.DataMember) > -1 Then
                        'REMOVE ANY REFERENECES TO CUSTOM ENTITIES EXCEPT FOR CONTACTS/COMPANY INFORMATION
                        If cColumn.DataMember.ToString.ToUpper.StartsWith("GROUP ".ToUpper) = True Then
                            Dim cFieldDescriptor As Act.Framework.Groups.GroupFieldDescriptor = Groups.GetGroupFieldDescriptorByANY(cColumn.DataMember, HostFramework)
                            If Not cFieldDescriptor Is Nothing Then
                                Dim cCurrentString As String = String.Empty

                                For Each cGroup As Act.Framework.Groups.Group In cOpportunity.GetGroups(Nothing)
                                    If cFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.Date Then
                                        Try
                                            cRow(cColumn.DataMember) = cFieldDescriptor.GetValue(cGroup)
                                        Catch ex As Exception
                                        End Try
                                    Else
                                        Dim sValue As String = cFieldDescriptor.GetValue(cGroup)
                                        If Not sValue Is Nothing Then
                                            cCurrentString = cCurrentString + IIf(cCurrentString = String.Empty, "", ",") + cFieldDescriptor.GetValue(cGroup).ToString
                                        Else
                                            cCurrentString = cCurrentString + IIf(cCurrentString = String.Empty, "", ",") + String.Empty
                                        End If

                                        ' As with companies, the row gets the running join after
                                        ' each group, and DBNull while the join is still empty.
                                        If cRow.Table.Columns(cColumn.DataMember) Is Nothing Then cRow.Table.Columns.Add(cColumn.DataMember, System.Type.GetType("System.String"))
                                        Try
                                            If cCurrentString = String.Empty Then
                                                cRow(cColumn.DataMember) = DBNull.Value
                                            Else
                                                cRow(cColumn.DataMember) = cCurrentString
                                            End If
                                        Catch ex As Exception
                                            cRow(cColumn.DataMember) = DBNull.Value
                                        End Try
                                    End If
                                Next
                            End If
                        End If
                    End If
                Next
            Catch ex As Exception
                Throw New Exception("PopulateOpportunityRowGridEx: lPullGroups.")
            End Try
        End If

#Region " Activities "
        If lPullActivities = True Then
            Try
                ' Counters start at zero, and the two dates start at the default DateTime, which
                ' later checks treat as "not yet set".
                Dim NumOpen As Integer = 0
                Dim NumClosed As Integer = 0
                Dim DurationOpen As Integer = 0
                Dim DurationClosed As Integer = 0
                Dim EarliestClosed As DateTime
                Dim NextOpen As DateTime
                For Each cActivity As Act.Framework.Activities.Activity In cOpportunity.GetActivities
                    ' Cleared activities count as closed and the rest as open; the timeless check
                    ' has no effect.
                    If cActivity.IsCleared = True Then
                        If cActivity.IsTimeless = True Then
                            'DO NOTHING FOR NOW
                        End If
                        NumClosed = NumClosed + 1
                        ' Divides DurationValue by 10,000,000 and then by 60, treating it as
                        ' 100-nanosecond ticks, so 36,000,000,000 gives 60 minutes. The Double sum
                        ' is rounded to Integer on each addition.
                        DurationClosed = DurationClosed + (cActivity.DurationValue / 10000000 / 60)
                        ' The first cleared activity seeds the date; after that, a later start
                        ' replaces it. The result is the latest start among closed activities,
                        ' written to ActivitiesLast.
                        If EarliestClosed = #12:00:00 AM# Then EarliestClosed = cActivity.StartTime
                        If cActivity.StartTime > EarliestClosed Then EarliestClosed = cActivity.StartTime
                    Else
                        NumOpen = NumOpen + 1
                        DurationOpen = DurationOpen + (cActivity.DurationValue / 10000000 / 60)
                        ' Seeded by the first open activity, then the earliest start is kept and
                        ' goes to ActivitiesNext: starts at 9:00 and 8:00 leave 8:00.
                        If NextOpen = #12:00:00 AM# Then NextOpen = cActivity.StartTime
                        If cActivity.StartTime < NextOpen Then NextOpen = cActivity.StartTime
                    End If
                Next

                ' These columns are assumed present. A missing one throws, and the empty Catch
                ' below skips the rest of the section without cancelling the edit.
                cRow("OPPORTUNITY ActivitiesOpen") = NumOpen
                cRow("OPPORTUNITY ActivitiesClosed") = NumClosed
                If (NumOpen + NumClosed) <> 0 Then
                    ' A fraction, not a percent: 3 closed of 4 activities gives 0.75. With no
                    ' activities the guard writes 0 instead of dividing by zero.
                    cRow("OPPORTUNITY ActivitiesClosedPercentage") = (NumClosed / (NumOpen + NumClosed))
                Else
                    cRow("OPPORTUNITY ActivitiesClosedPercentage") = 0
                End If
                ' A date still at its default means no open activity was found, so the cell
                ' becomes DBNull.
                If NextOpen = #12:00:00 AM# Then
                    cRow("OPPORTUNITY ActivitiesNext") = DBNull.Value
                Else
                    cRow("OPPORTUNITY ActivitiesNext") = NextOpen
                End If
                If EarliestClosed = #12:00:00 AM# Then
                    cRow("OPPORTUNITY ActivitiesLast") = DBNull.Value
                Else
                    cRow("OPPORTUNITY ActivitiesLast") = EarliestClosed
                End If
                cRow("OPPORTUNITY ActivitiesOpenDuration") = DurationOpen
                cRow("OPPORTUNITY ActivitiesClosedDuration") = DurationClosed
                If (DurationOpen + DurationClosed) <> 0 Then
                    ' The same ratio by minutes: 30 open and 90 closed minutes give 90 / 120 =
                    ' 0.75.
                    cRow("OPPORTUNITY ActivitiesClosedPercentageDuration") = (DurationClosed / (DurationOpen + DurationClosed))
                Else
                    cRow("OPPORTUNITY ActivitiesClosedPercentageDuration") = 0
                End If
            Catch ex As Exception
            End Try
        End If
#End Region

#Region " SYSTEM FIELDS"
        Try
            ' Unlike the flagged sections, these fields are written on every call. A failure
            ' outside the inner Try blocks aborts the rest of this region and is rethrown with its
            ' message.
            cRow("OPPORTUNITY CompanyNames") = GetAssociatedCompaniesTextMutable(HostFramework, cOpportunity)
            cRow("OPPORTUNITY ContactNames") = GetAssociatedContactsTextMutable(HostFramework, cOpportunity)
            ' ASSOCIATED_WITH copies the contact-name text just written instead of calling the
            ' lookup again.
            cRow("OPPORTUNITY ASSOCIATED_WITH") = cRow("OPPORTUNITY ContactNames")
            cRow("OPPORTUNITY DAYS_OPEN") = cOpportunity.DaysOpen
            cRow("OPPORTUNITY OpportunityID") = cOpportunity.ID.ToString
            cRow("OPPORTUNITY Record Manager") = cOpportunity.RecordManager
            cRow("OPPORTUNITY WEIGHTED_TOTAL") = cOpportunity.WeightedTotal
            cRow("OPPORTUNITY Total") = cOpportunity.ProductTotal
            cRow("OPPORTUNITY Access_Level") = cOpportunity.AccessType.ToString
            cRow("OPPORTUNITY CREATE_DATE") = cOpportunity.CreateDate
            cRow("OPPORTUNITY ACTUAL_CLOSE_DATE") = cOpportunity.ActualCloseDate
            cRow("OPPORTUNITY EDIT_DATE") = cOpportunity.EditDate
            cRow("OPPORTUNITY ESTIMATED_CLOSE_DATE") = cOpportunity.EstimatedCloseDate
            cRow("OPPORTUNITY GROSS_MARGIN") = cOpportunity.GrossMargin
            cRow("OPPORTUNITY EDITUSERNAME") = cOpportunity.LastEditor
            cRow("OPPORTUNITY CREATEUSERNAME") = cOpportunity.Creator
            cRow("OPPORTUNITY RECORD MANAGER") = cOpportunity.RecordManager
            ' Failures reading OpenDate, Status or Reason are ignored, but a failure on one skips
            ' the later ones in this block.
            Try
                cRow("OPPORTUNITY OPEN_DATE") = cOpportunity.OpenDate
                cRow("OPPORTUNITY StatusNum") = cOpportunity.Status
                cRow("OPPORTUNITY REASON") = cOpportunity.Reason
            Catch ex As Exception
                Dim cTemp As String = ""
            End Try
            Try
                ' Each user field has its own Try, so one failure does not stop the others. A
                ' DBNull value leaves the cell unchanged.
                If Not cOpportunity.User1 Is DBNull.Value Then cRow("OPPORTUNITY OPPORTUNITY_FIELD_1") = cOpportunity.User1
            Catch ex As Exception
                Dim cTemp As String = ""
            End Try
            Try
                If Not cOpportunity.User2 Is DBNull.Value Then cRow("OPPORTUNITY OPPORTUNITY_FIELD_2") = cOpportunity.User2
            Catch ex As Exception
                Dim cTemp As String = ""
            End Try
            Try
                If Not cOpportunity.User3 Is DBNull.Value Then cRow("OPPORTUNITY OPPORTUNITY_FIELD_3") = cOpportunity.User3
            Catch ex As Exception
                Dim cTemp As String = ""
            End Try
            Try
                If Not cOpportunity.User4 Is DBNull.Value Then cRow("OPPORTUNITY OPPORTUNITY_FIELD_4") = cOpportunity.User4
            Catch ex As Exception
                Dim cTemp As String = ""
            End Try
            Try
                If Not cOpportunity.User5 Is DBNull.Value Then cRow("OPPORTUNITY OPPORTUNITY_FIELD_5") = cOpportunity.User5
            Catch ex As Exception
                Dim cTemp As String = ""
            End Try
            Try
                If Not cOpportunity.User6 Is DBNull.Value Then cRow("OPPORTUNITY OPPORTUNITY_FIELD_6") = cOpportunity.User6
            Catch ex As Exception
                Dim cTemp As String = ""
            End Try
            Try
                If Not cOpportunity.User7 Is DBNull.Value Then cRow("OPPORTUNITY OPPORTUNITY_FIELD_7") = cOpportunity.User7
            Catch ex As Exception
                Dim cTemp As String = ""
            End Try
            Try
                If Not cOpportunity.User8 Is DBNull.Value Then cRow("OPPORTUNITY OPPORTUNITY_FIELD_8") = cOpportunity.User8
            Catch ex As Exception
                Dim cTemp As String = ""
            End Try

            cRow("OPPORTUNITY Private") = cOpportunity.IsPrivate
            cRow("OPPORTUNITY PROBABILITY_OF_CLOSE") = cOpportunity.Probability
            ' Walks from Stage to its Process. A failure anywhere on this chain aborts the
            ' remaining system fields.
            cRow("OPPORTUNITY PROCESS") = cOpportunity.Stage.Process.Name
            cRow("OPPORTUNITY Record Creator") = cOpportunity.RecordCreator
            ' The name is written under three column spellings, or as an empty string when it is
            ' Nothing.
            If Not cOpportunity.Name Is Nothing Then
                cRow("OPPORTUNITY NAME") = cOpportunity.Name.ToString
                cRow("OPPORTUNITY OPPORTUNITY NAME") = cOpportunity.Name.ToString
                cRow("OPPORTUNITY OPPORTUNITY_NAME") = cOpportunity.Name.ToString
            Else
                cRow("OPPORTUNITY NAME") = String.Empty
                cRow("OPPORTUNITY OPPORTUNITY NAME") = String.Empty
                cRow("OPPORTUNITY OPPORTUNITY_NAME") = String.Empty
            End If

            'For New Opportunity
            If Not cRow.Table.Columns("OPPORTUNITYID") Is Nothing Then cRow("OpportunityID") = cOpportunity.ID.ToString

        Catch ex As Exception
            ' Unlike the other sections, this new exception carries the original message.
            Throw New Exception("PopulateOpportunityRowGridEx: Pull System Fields. " & ex.Message)
        End Try
#End Region
        Try 'TO GET GROSS MARGIN
            Dim dTotalByFieldComponent As Decimal = Nothing
            ' TOTALEXTENDEDAMT is read through the opportunity's field descriptor and cast to
            ' Decimal. If the lookup or the cast fails, the Catch leaves GrossMarginPercentage
            ' unset.
            dTotalByFieldComponent = CType(GetOpportunityFieldDescriptorByColumnNameMutable(HostFramework, "TOTALEXTENDEDAMT").GetValue(cOpportunity), Decimal)
            ' Both values pass through Convert.ToInt32, which rounds, so any value that rounds to
            ' zero, such as 0.4, takes the 0 branch.
            If Not Convert.ToInt32(cOpportunity.GrossMargin) = 0 And Not Convert.ToInt32(dTotalByFieldComponent) = 0 Then
                ' This equals GrossMargin divided by the total: a total of 1000 and a margin of
                ' 250 give 1 - 750 / 1000 = 0.25.
                cRow("OPPORTUNITY GrossMarginPercentage") = 1 - ((dTotalByFieldComponent - cOpportunity.GrossMargin) / dTotalByFieldComponent)
            Else
                cRow("OPPORTUNITY GrossMarginPercentage") = 0
            End If
        Catch ex As Exception
            'DO NOTHING FOR NOW
        End Try

#Region " Product Information "
        Try
            If lPullProductInfo = True Then
                Dim dTotalQty As Decimal = Decimal.Zero
                Dim arProductNames As Object() = {Nothing}
                Dim nIterator As Integer = 0
                For Each cLineItem As Act.Framework.Opportunities.OpportunityProduct In cOpportunity.GetProducts(Nothing)
                    dTotalQty = dTotalQty + cLineItem.Quantity
                    ' Name and ItemNumber are read by late-bound property access. A Nothing value
                    ' makes ToString throw, which ends the product section.
                    Dim sProductName As String = CallByName(cLineItem, "Name", CallType.Get).ToString
                    Dim sProductItemNumber As String = CallByName(cLineItem, "ItemNumber", CallType.Get).ToString
                    ' Relies on the ProductNames cell starting as DBNull. The first product sets
                    ' it and later ones append ", ", so "Widget" then "Gadget" gives "Widget,
                    ' Gadget". Any text already in the cell is appended to.
                    If cRow("OPPORTUNITY ProductNames") Is DBNull.Value Then
                        cRow("OPPORTUNITY ProductNames") = sProductName
                        cRow("OPPORTUNITY ProductItemNumbers") = sProductItemNumber
                    Else
                        cRow("OPPORTUNITY ProductNames") = cRow("OPPORTUNITY ProductNames") + ", " + sProductName
                        cRow("OPPORTUNITY ProductItemNumbers") = cRow("OPPORTUNITY ProductItemNumbers") + ", " + sProductItemNumber
                    End If
                Next
                ' The quantity sum is written only when product info is pulled; with no products
                ' it is 0.
                cRow("OPPORTUNITY TotalQuantity") = dTotalQty
            End If
        Catch ex As Exception
            ' As in the other sections, this fixed-message exception cancels the row edit in the
            ' outer Catch.
            Throw New Exception("PopulateOpportunityRowGridEx: TotalQty.")
        End Try
#End Region

#Region " Custom Fields "
        If True Then
            Dim cFieldDescriptor As Act.Framework.MutableEntities.MutableEntityFieldDescriptor
            ' Walks every opportunity field descriptor. Each one is cast to
            ' MutableEntityFieldDescriptor on assignment, which happens outside the per-field Try.
            Dim columns() As Act.Framework.ComponentModel.DBFieldDescriptor = HostFramework.Opportunities.GetFieldDescriptors
            For iColumnIterator As Integer = 0 To columns.Length - 1
                cFieldDescriptor = columns(iColumnIterator)
                Try
                    ' The target column is "OPPORTUNITY " plus the column name, else plus the
                    ' display name, else plus the alias. Only the first existing match is written,
                    ' and fields with no match are skipped.
                    If Not cRow.Table.Columns("OPPORTUNITY " & cFieldDescriptor.ColumnName) Is Nothing Then
                        Try
                            Dim objValue As Object = cFieldDescriptor.GetValue(cOpportunity)
                            ' Null values, and values Visual Basic treats as equal to Nothing such
                            ' as an empty string, are not written, so the cell keeps its earlier
                            ' value. The value is read a second time for the assignment.
                            If Not objValue = Nothing Then
                                cRow("OPPORTUNITY " & cFieldDescriptor.ColumnName) = cFieldDescriptor.GetValue(cOpportunity)
                            End If
                        Catch ex As Exception
                            ' An error reading or assigning a single field is logged, and the loop
                            ' moves on to the next field.
                            LogError.Write(ex, "ColumnName")
                        End Try
                    ElseIf Not cRow.Table.Columns("OPPORTUNITY " & cFieldDescriptor.DisplayName) Is Nothing Then
                        Try
                            Dim objValue As Object = cFieldDescriptor.GetValue(cOpportunity)
                            If Not objValue = Nothing Then
                                cRow("OPPORTUNITY " & cFieldDescriptor.DisplayName) = cFieldDescriptor.GetValue(cOpportunity)
                            End If
                        Catch ex As Exception
                            LogError.Write(ex, "ColumnName")
                        End Try
                    ElseIf Not cFieldDescriptor.Alias Is Nothing Then
                        If Not cRow.Table.Columns("OPPORTUNITY " & cFieldDescriptor.Alias) Is Nothing Then
                            Try
                                Dim objValue As Object = cFieldDescriptor.GetValue(cOpportunity)
                                If Not objValue = Nothing Then
                                    cRow("OPPORTUNITY " & cFieldDescriptor.Alias) = cFieldDescriptor.GetValue(cOpportunity)
                                End If
                            Catch ex As Exception
                                LogError.Write(ex, "ColumnName")
                            End Try
                        End If
                    Else
                        Dim cTest As String = ""
                    End If
                Catch ex As Exception
                    ' Rethrows errors raised by the column lookups themselves, which cancels the
                    ' edit.
                    Throw
                End Try
            Next
        End If
#End Region

        ' Commits all sections together; a failure here also reaches the Catch below.
        cRow.EndEdit()
        Catch
            ' Rolls back every value written since BeginEdit, including sections that succeeded,
            ' then rethrows the original exception with its stack intact. Columns added to the
            ' table stay in place.
            cRow.CancelEdit()
            Throw
        End Try
    End Sub

#End Region

End Class
