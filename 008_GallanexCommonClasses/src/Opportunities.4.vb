' Fills one DataRow of a grid's data table from an Act opportunity, all inside a single row edit
' that is committed at the end or cancelled if anything escapes. Flags choose whether to run the
' contact, company and group field sections, which are driven by the grid's columns, plus the
' activity statistics, associated-name text and product totals. The opportunity's system fields,
' the gross margin percentage and the comma-separated "OPPORTUNITY " data members are pulled on
' every call. Some sections swallow their own errors and keep whatever they already wrote; others
' throw a new labelled exception, which rolls back the whole edit.
Imports System.Data.SqlClient
Imports Act.Framework
Imports Act.Framework.Database
Imports Act.Framework.MutableEntities
Imports Act.Framework.Opportunities
Imports Act.Shared
Imports Act.Shared.Utilities
Imports Gallanex.Common.Utilities
Imports Act.Shared.Collections
Imports Janus.Windows.GridEX
Imports Act.Framework.MutableFields

Partial Public Class Opportunities

#Region "Populate Grid Rows"

    ''' <summary>
    ''' sDataMembers is a comma-separated list of column data members, and m_Grid's root-table
    ''' columns decide which linked-entity fields are read. RTFBox is handed to the RTF-to-text
    ''' conversion. The row's table must already contain the fixed "OPPORTUNITY ..." columns written
    ''' in the system-fields block, because a missing one throws and cancels the edit.
    ''' </summary>
    Public Shared Sub PopulateOpportunityRowGridExMutable(ByVal HostFramework As ActFramework, ByRef cRow As DataRow, ByRef cOpportunity As Act.Framework.Opportunities.Opportunity, ByVal m_Grid As Janus.Windows.GridEX.GridEX, ByVal sDataMembers As String, ByVal RTFBox As System.Windows.Forms.RichTextBox, ByVal lPullActivities As Boolean, ByVal lPullAssociatedGroups As Boolean, ByVal lPullAssociatedCompanies As Boolean, ByVal lPullProductInfo As Boolean, ByVal lPullContacts As Boolean, ByVal lPullCompanies As Boolean, ByVal lPullGroups As Boolean)
        ' Every write below belongs to one edit, which EndEdit commits at the end of the method;
        ' an exception thrown from a section cancels the edit before it propagates.
        cRow.BeginEdit()
        Try
        ' Fills each "CONTACT ..." grid column from the opportunity's linked contacts, either by
        ' direct assignment or as a comma-joined list.
        If lPullContacts Then
            Try
                Dim cCol As GridEXColumn
                For Each cCol In m_Grid.RootTable.Columns
                    ' IndexOf is a substring test, so a hidden column whose data member is
                    ' "CONTACT Name" is also picked up when sDataMembers lists only "CONTACT
                    ' Name2".
                    If cCol.Visible Or sDataMembers.IndexOf(cCol.DataMember) > -1 Then
                        ' Both sides are upper-cased, so the prefix match ignores case, unlike the
                        ' case-sensitive "OPPORTUNITY " test further down.
                        If cCol.DataMember.ToString.ToUpper.StartsWith("CONTACT ".ToUpper) Then
                            ' A data member that resolves to no contact field descriptor is
                            ' skipped, and its cell is left as it was.
                            Dim cFld As Act.Framework.Contacts.ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY(cCol.DataMember, HostFramework)
                            If Not cFld Is Nothing Then
                                Dim sTemp As String = String.Empty
                                For Each cAssociatedContact As Act.Framework.Contacts.Contact In cOpportunity.GetContacts(Nothing)
                                    ' Constituent-type fields are assigned directly rather than
                                    ' joined, so with several contacts the last contact's value is
                                    ' what remains. Errors here, including a missing column, are
                                    ' ignored.
                                    If cFld.ACTFieldType = FieldDataType.ConstituentFieldType Then
                                        Try
                                            cRow(cCol.DataMember) = cFld.GetValue(cAssociatedContact)
                                        Catch ex As Exception

                                        End Try
                                    Else
                                        Dim cGet As String = cFld.GetValue(cAssociatedContact)
                                        If Not cGet Is Nothing Then
                                            ' Null values add an empty slot only once the text is
                                            ' non-empty. For example, values "A", Nothing, "B"
                                            ' build "A", then "A,", then "A,,B", while a leading
                                            ' Nothing is simply dropped.
                                            sTemp = sTemp + IIf(sTemp = String.Empty, "", ",") + cFld.GetValue(cAssociatedContact).ToString()
                                        Else
                                            sTemp = sTemp + IIf(sTemp = String.Empty, "", ",") + String.Empty
                                        End If
                                        ' The column is created as a String column when the table
                                        ' lacks it, because the DataColumnCollection name lookup
                                        ' returns Nothing instead of throwing.
                                        If cRow.Table.Columns(cCol.DataMember) Is Nothing Then
                                            cRow.Table.Columns.Add(cCol.DataMember, System.Type.GetType("System.String"))
                                        End If
                                        Try
                                            ' The cell is rewritten after every contact, so it
                                            ' always holds the list built so far. An empty list is
                                            ' stored as DBNull rather than an empty string.
                                            If sTemp = String.Empty Then
                                                cRow(cCol.DataMember) = System.DBNull.Value
                                            Else
                                                cRow(cCol.DataMember) = sTemp
                                            End If
                                        Catch ex As Exception
                                            cRow(cCol.DataMember) = System.DBNull.Value
                                        End Try
                                    End If
                                Next cAssociatedContact
                            End If
                        End If
                    End If
                Next cCol
            Catch e As Exception
                ' The original exception is discarded, and the outer handler then cancels every
                ' write made during this edit.
                Throw New Exception("PopulateOpportunityRowGridEx: lPullContacts.")
            End Try

        End If

        ' Same procedure as the contacts section, but for "COMPANY ..." columns filled from the
        ' opportunity's linked companies.
        If lPullCompanies Then
            Try
                Dim cCol As GridEXColumn
                For Each cCol In m_Grid.RootTable.Columns
                    If cCol.Visible Or sDataMembers.IndexOf(cCol.DataMember) > -1 Then
                        If cCol.DataMember.ToString.ToUpper.StartsWith("COMPANY ".ToUpper) Then
                            Dim cFld As Act.Framework.Companies.CompanyFieldDescriptor = Companies.GetCompanyFieldDescriptorByANY(cCol.DataMember, HostFramework)
                            If Not cFld Is Nothing Then
                                Dim sTemp As String = String.Empty
                                For Each cAssociatedCompany As Act.Framework.Companies.Company In cOpportunity.GetCompanies(Nothing)
                                    If cFld.ACTFieldType = FieldDataType.ConstituentFieldType Then
                                        Try
                                            cRow(cCol.DataMember) = cFld.GetValue(cAssociatedCompany)
                                        Catch ex As Exception

                                        End Try
                                    Else
                                        Dim cGet As String = cFld.GetValue(cAssociatedCompany)
                                        If Not cGet Is Nothing Then
                                            sTemp = sTemp + IIf(sTemp = String.Empty, "", ",") + cFld.GetValue(cAssociatedCompany).ToString()
                                        Else
                                            sTemp = sTemp + IIf(sTemp = String.Empty, "", ",") + String.Empty
                                        End If
                                        If cRow.Table.Columns(cCol.DataMember) Is Nothing Then
                                            cRow.Table.Columns.Add(cCol.DataMember, System.Type.GetType("System.String"))
                                        End If
                                        Try
                                            If sTemp = String.Empty Then
                                                cRow(cCol.DataMember) = System.DBNull.Value
                                            Else
                                                cRow(cCol.DataMember) = sTemp
                                            End If
                                        Catch ex As Exception
                                            cRow(cCol.DataMember) = System.DBNull.Value
                                        End Try
                                    End If
                                Next cAssociatedCompany
                            End If
                        End If
                    End If
                Next cCol
            Catch e As Exception
                Throw New Exception("PopulateOpportunityRowGridEx: lPullContacts.")
            End Try

        End If

        ' Same procedure again for "GROUP ..." columns filled from the opportunity's linked
        ' groups.
        If lPullGroups Then
            Try
                Dim cCol As GridEXColumn
                For Each cCol In m_Grid.RootTable.Columns
                    If cCol.Visible Or sDataMembers.IndexOf(cCol.DataMember) > -1 Then
                        If cCol.DataMember.ToString.ToUpper.StartsWith("GROUP ".ToUpper) Then
                            Dim cFld As Act.Framework.Groups.GroupFieldDescriptor = Groups.GetGroupFieldDescriptorByANY(cCol.DataMember, HostFramework)
                            If Not cFld Is Nothing Then
                                Dim sTemp As String = String.Empty
                                For Each cAssociatedGroup As Act.Framework.Groups.Group In cOpportunity.GetGroups(Nothing)
                                    If cFld.ACTFieldType = FieldDataType.ConstituentFieldType Then
                                        Try
                                            cRow(cCol.DataMember) = cFld.GetValue(cAssociatedGroup)
                                        Catch ex As Exception

                                        End Try
                                    Else
                                        Dim cGet As String = cFld.GetValue(cAssociatedGroup)
                                        If Not cGet Is Nothing Then
                                            sTemp = sTemp + IIf(sTemp = String.Empty, "", ",") + cFld.GetValue(cAssociatedGroup).ToString()
                                        Else
                                            sTemp = sTemp + IIf(sTemp = String.Empty, "", ",") + String.Empty
                                        End If
                                        If cRow.Table.Columns(cCol.DataMember) Is Nothing Then
                                            cRow.Table.Columns.Add(cCol.DataMember, System.Type.GetType("System.String"))
                                        End If
                                        Try
                                            If sTemp = String.Empty Then
                                                cRow(cCol.DataMember) = System.DBNull.Value
                                            Else
                                                cRow(cCol.DataMember) = sTemp
                                            End If
                                        Catch ex As Exception
                                            cRow(cCol.DataMember) = System.DBNull.Value
                                        End Try
                                    End If
                                Next cAssociatedGroup
                            End If
                        End If
                    End If
                Next cCol
            Catch e As Exception
                Throw New Exception("PopulateOpportunityRowGridEx: lPullGroups.")
            End Try

        End If

        ' Splits the opportunity's activities into cleared (closed) and uncleared (open) ones and
        ' records the count, total duration and boundary start time of each set.
        If lPullActivities Then
            Try
                Dim iActivitiesOpen As Integer = 0
                Dim iActivitiesClosed As Integer = 0
                Dim iActivitiesOpenDuration As Integer = 0
                Dim iActivitiesClosedDuration As Integer = 0

                Dim dtLast As Date
                Dim dtNext As Date

                For Each cActivity As Act.Framework.Activities.Activity In cOpportunity.GetActivities()
                    If cActivity.IsCleared Then
                        If cActivity.IsTimeless Then
                        End If
                        'LAST
                        iActivitiesClosed += 1
                        ' Integer += Double rounds the running sum to the nearest integer on each
                        ' addition. For example, a DurationValue of 18,000,000,000 gives 1800 and
                        ' then 30. A contribution of 0.5 added to 0 rounds to 0 under banker's
                        ' rounding.
                        iActivitiesClosedDuration += cActivity.DurationValue / 10000000 / 60
                        ' An unassigned Date equals Nothing (DateTime.MinValue), which marks "not
                        ' yet set". After that, dtLast keeps the latest start time among cleared
                        ' activities.
                        If dtLast = Nothing Then dtLast = cActivity.StartTime
                        If cActivity.StartTime > dtLast Then dtLast = cActivity.StartTime
                    Else
                        'NEXT
                        iActivitiesOpen += 1
                        iActivitiesOpenDuration += cActivity.DurationValue / 10000000 / 60
                        If dtNext = Nothing Then dtNext = cActivity.StartTime
                        ' dtNext keeps the earliest start time among open activities, using the
                        ' same MinValue sentinel.
                        If cActivity.StartTime < dtNext Then dtNext = cActivity.StartTime
                    End If
                Next cActivity

                ' All activity columns are written only after the loop. An exception inside the
                ' loop therefore leaves them untouched, while one thrown partway through these
                ' writes keeps the earlier ones, because this section's catch is empty.
                cRow("OPPORTUNITY ActivitiesOpen") = iActivitiesOpen
                cRow("OPPORTUNITY ActivitiesClosed") = iActivitiesClosed
                If iActivitiesOpen + iActivitiesClosed <> 0 Then
                    ' The / operator yields a Double fraction. For example, 3 closed and 1 open
                    ' give 3 / 4 = 0.75. The zero-total case is handled separately to avoid
                    ' dividing by zero.
                    cRow("OPPORTUNITY ActivitiesClosedPercentage") = iActivitiesClosed / (iActivitiesOpen + iActivitiesClosed)
                Else
                    cRow("OPPORTUNITY ActivitiesClosedPercentage") = 0
                End If
                ' With no open activities, dtNext stays at the sentinel, so the column becomes
                ' DBNull rather than the minimum date.
                If dtNext = Nothing Then
                    cRow("OPPORTUNITY ActivitiesNext") = DBNull.Value
                Else
                    cRow("OPPORTUNITY ActivitiesNext") = dtNext
                End If
                If dtLast = Nothing Then
                    cRow("OPPORTUNITY ActivitiesLast") = DBNull.Value
                Else
                    cRow("OPPORTUNITY ActivitiesLast") = dtLast
                End If
                'DURATIONS
                cRow("OPPORTUNITY ActivitiesOpenDuration") = iActivitiesOpenDuration
                cRow("OPPORTUNITY ActivitiesClosedDuration") = iActivitiesClosedDuration
                ' This is the same ratio computed on minutes. For example, 90 closed minutes and
                ' 30 open minutes give 0.75.
                If iActivitiesOpenDuration + iActivitiesClosedDuration <> 0 Then
                    cRow("OPPORTUNITY ActivitiesClosedPercentageDuration") = iActivitiesClosedDuration / (iActivitiesOpenDuration + iActivitiesClosedDuration)
                Else
                    cRow("OPPORTUNITY ActivitiesClosedPercentageDuration") = 0
                End If

            Catch e As Exception
                'PULL NOTHING
            End Try
        End If

        Try
            ' The associated-group and associated-company text comes from helper methods given the
            ' framework and the opportunity.
            If lPullAssociatedGroups Then
                cRow("OPPORTUNITY AssociatedGroups") = GetAssociatedGroupsTextMutable(HostFramework, cOpportunity)
            End If
            If lPullAssociatedCompanies Then
                cRow("OPPORTUNITY AssociatedCompanies") = GetAssociatedCompaniesTextMutable(HostFramework, cOpportunity)
            End If
        Catch e As Exception
            Throw New Exception("PopulateOpportunityRowGridExMutable: GetAssociatedContactsTextMutable")
        End Try

        ' Core opportunity properties. Any failure here not caught by an inner Try is rethrown
        ' with the original message appended, and the edit is then cancelled.
        Try
            ' These two columns are filled on every call, whatever lPullAssociatedCompanies says,
            ' so the company text may be fetched twice.
            cRow("OPPORTUNITY CompanyNames") = GetAssociatedCompaniesTextMutable(HostFramework, cOpportunity)
            cRow("OPPORTUNITY ContactNames") = GetAssociatedContactsTextMutable(HostFramework, cOpportunity)
            Try
                cRow("OPPORTUNITY OpportunityID") = cOpportunity.ID.ToString
            Catch ex As Exception

            End Try
            cRow("OPPORTUNITY Record Manager") = cOpportunity.RecordManager
            cRow("OPPORTUNITY WEIGHTED_TOTAL") = cOpportunity.WeightedTotal
            cRow("OPPORTUNITY Total") = cOpportunity.ProductTotal
            cRow("OPPORTUNITY Access_Level") = cOpportunity.AccessType.ToString
            ' This reads back the ContactNames value written a few lines above, so it must stay
            ' after that assignment.
            cRow("OPPORTUNITY ASSOCIATED_WITH") = cRow("OPPORTUNITY ContactNames")
            cRow("OPPORTUNITY CREATE_DATE") = cOpportunity.CreateDate
            cRow("OPPORTUNITY ACTUAL_CLOSE_DATE") = cOpportunity.ActualCloseDate
            cRow("OPPORTUNITY DAYS_OPEN") = cOpportunity.DaysOpen
            cRow("OPPORTUNITY EDIT_DATE") = cOpportunity.EditDate
            cRow("OPPORTUNITY ESTIMATED_CLOSE_DATE") = cOpportunity.EstimatedCloseDate
            cRow("OPPORTUNITY GROSS_MARGIN") = cOpportunity.GrossMargin
            cRow("OPPORTUNITY EDITUSERNAME") = cOpportunity.LastEditor
            cRow("OPPORTUNITY CREATEUSERNAME") = cOpportunity.Creator

            cRow("OPPORTUNITY RECORD MANAGER") = cOpportunity.RecordManager
            Try
                ' The three reads share one Try, so a failure on OpenDate also skips StatusNum and
                ' Reason.
                cRow("OPPORTUNITY OPEN_DATE") = cOpportunity.OpenDate
                cRow("OPPORTUNITY StatusNum") = cOpportunity.Status
                cRow("OPPORTUNITY REASON") = cOpportunity.Reason
            Catch ex As Exception
                Dim test As String = ""
            End Try


            Try
                ' Each user field has its own Try. A DBNull value leaves the cell unchanged, and a
                ' failing field does not stop the others.
                If Not cOpportunity.User1 Is System.DBNull.Value Then
                    cRow("OPPORTUNITY OPPORTUNITY_FIELD_1") = cOpportunity.User1
                End If
            Catch ex As Exception
                Dim sTest As String = ""
            End Try

            Try
                If Not cOpportunity.User2 Is System.DBNull.Value Then
                    cRow("OPPORTUNITY OPPORTUNITY_FIELD_2") = cOpportunity.User2
                End If
            Catch ex As Exception
                Dim sTest As String = ""
            End Try

            Try
                If Not cOpportunity.User3 Is System.DBNull.Value Then
                    cRow("OPPORTUNITY OPPORTUNITY_FIELD_3") = cOpportunity.User3
                End If
            Catch ex As Exception
                Dim sTest As String = ""
            End Try

            Try
                If Not cOpportunity.User4 Is System.DBNull.Value Then
                    cRow("OPPORTUNITY OPPORTUNITY_FIELD_4") = cOpportunity.User4
                End If
            Catch ex As Exception
                Dim sTest As String = ""
            End Try

            Try
                If Not cOpportunity.User5 Is System.DBNull.Value Then
                    cRow("OPPORTUNITY OPPORTUNITY_FIELD_5") = cOpportunity.User5
                End If
            Catch ex As Exception
                Dim sTest As String = ""
            End Try

            Try
                If Not cOpportunity.User6 Is System.DBNull.Value Then
                    cRow("OPPORTUNITY OPPORTUNITY_FIELD_6") = cOpportunity.User6
                End If
            Catch ex As Exception
                Dim sTest As String = ""
            End Try

            Try
                If Not cOpportunity.User7 Is System.DBNull.Value Then
                    cRow("OPPORTUNITY OPPORTUNITY_FIELD_7") = cOpportunity.User7
                End If
            Catch ex As Exception
                Dim sTest As String = ""
            End Try

            Try
                If Not cOpportunity.User8 Is System.DBNull.Value Then
                    cRow("OPPORTUNITY OPPORTUNITY_FIELD_8") = cOpportunity.User8
                End If
            Catch ex As Exception
                Dim sTest As String = ""
            End Try

            cRow("OPPORTUNITY Private") = cOpportunity.IsPrivate
            cRow("OPPORTUNITY PROBABILITY_OF_CLOSE") = cOpportunity.Probability
            cRow("OPPORTUNITY PROCESS") = cOpportunity.Stage.Process.Name
            cRow("OPPORTUNITY Record Creator") = cOpportunity.RecordCreator
            ' The name goes into three column spellings. A Nothing name becomes an empty string
            ' rather than DBNull.
            If Not cOpportunity.Name Is Nothing Then
                cRow("OPPORTUNITY NAME") = cOpportunity.Name.ToString
                cRow("OPPORTUNITY OPPORTUNITY NAME") = cOpportunity.Name.ToString
                cRow("OPPORTUNITY OPPORTUNITY_NAME") = cOpportunity.Name.ToString
            Else
                cRow("OPPORTUNITY NAME") = String.Empty
                cRow("OPPORTUNITY OPPORTUNITY NAME") = String.Empty
                cRow("OPPORTUNITY OPPORTUNITY_NAME") = String.Empty
            End If

            ' The DataColumnCollection name lookup falls back to a case-insensitive match, so this
            ' test also finds a column named "OpportunityID".
            If cRow.Table.Columns("OPPORTUNITYID") IsNot Nothing Then
                cRow("OpportunityID") = cOpportunity.ID.ToString

            End If
        Catch e As Exception
            Throw New Exception("PopulateOpportunityRowGridEx: Pull System Fields. " + e.Message)

        End Try

        Try
            Dim dExtAmount As Decimal = 0.0
            ' The value is read through a descriptor looked up by column name. If no descriptor is
            ' found, the call throws, the catch below swallows it, and the percentage column keeps
            ' its previous value.
            dExtAmount = GetOpportunityFieldDescriptorByColumnNameMutable(HostFramework, "TOTALEXTENDEDAMT").GetValue(cOpportunity)
            If Not cOpportunity.GrossMargin = 0 And Not dExtAmount = 0 Then
                ' This equals GrossMargin / extended amount. For example, an amount of 1000 and a
                ' margin of 250 give 1 - (750 / 1000) = 0.25. If either value is zero, 0 is
                ' written.
                cRow("OPPORTUNITY GrossMarginPercentage") = 1 - ((dExtAmount - cOpportunity.GrossMargin) / dExtAmount)
            Else
                cRow("OPPORTUNITY GrossMarginPercentage") = 0
            End If
        Catch e As Exception
            'PULL NOTHING.
            'DONT PULL GROSS MARGINS.
        End Try
        ' Copies each requested opportunity field into its alias, display-name and data-member
        ' columns, taking the field descriptor from the grid column's Tag.
        Try
            'TRIM FOR JUST OPPORTUNITY FIELDS THAT WERE RETURNED.
            For Each sDataMember As String In sDataMembers.Split(",")
                ' This prefix test is case-sensitive and does not trim. In "A, OPPORTUNITY X" the
                ' second entry is " OPPORTUNITY X" and is skipped, so the list must not contain
                ' spaces after commas.
                If sDataMember.StartsWith("OPPORTUNITY ") Then
                    If Not m_Grid.RootTable.Columns(sDataMember) Is Nothing Then
                        ' Columns whose Tag is not a MutableEntityFieldDescriptor are ignored,
                        ' even when their name matches.
                        If TypeOf (m_Grid.RootTable.Columns(sDataMember).Tag) Is MutableEntityFieldDescriptor Then
                            Dim cFld As MutableEntityFieldDescriptor = Nothing
                            cFld = m_Grid.RootTable.Columns(sDataMember).Tag
                            If Not cFld Is Nothing Then
                                ' A field whose value is Nothing is skipped, so its columns keep
                                ' what earlier blocks wrote.
                                If Not cFld.GetValue(cOpportunity) Is Nothing Then
                                    Select Case cFld.ACTFieldType
                                        ' RTF values are converted to plain text through RTFBox
                                        ' before being stored. Conversion errors are logged, and
                                        ' the loop goes on.
                                        Case FieldDataType.RTF
                                            If Not cFld.Alias Is Nothing Then
                                                If Not cRow.Table.Columns("OPPORTUNITY " + cFld.Alias) Is Nothing Then
                                                    Try
                                                        cRow("OPPORTUNITY " + cFld.Alias) = RTF.ConvertRTFtoTXT(cFld.GetValue(cOpportunity), RTFBox)
                                                    Catch ex As Exception
                                                        LogError.Write(ex, "")
                                                    End Try

                                                End If
                                            End If
                                            If Not cRow.Table.Columns("OPPORTUNITY " + cFld.DisplayName) Is Nothing Then
                                                Try
                                                    cRow("OPPORTUNITY " + cFld.DisplayName) = RTF.ConvertRTFtoTXT(cFld.GetValue(cOpportunity), RTFBox)
                                                Catch ex As Exception
                                                    LogError.Write(ex, "")
                                                End Try
                                            End If
                                        Case Else
                                            If Not cFld.Alias Is Nothing Then
                                                If Not cRow.Table.Columns("OPPORTUNITY " + cFld.Alias) Is Nothing Then
                                                    Try
                                                        ' The alias column is filled only while it is still
                                                        ' DBNull, so values already set by the system-fields
                                                        ' block are not overwritten.
                                                        If cRow("OPPORTUNITY " + cFld.Alias) Is DBNull.Value Then
                                                            cRow("OPPORTUNITY " + cFld.Alias) = cFld.GetValue(cOpportunity)
                                                        End If
                                                    Catch ex As Exception
                                                        LogError.Write(ex, "Alias")
                                                    End Try
                                                End If
                                            End If
                                            If Not cRow.Table.Columns("OPPORTUNITY " + cFld.DisplayName) Is Nothing Then
                                                Try
                                                    cRow("OPPORTUNITY " + cFld.DisplayName) = cFld.GetValue(cOpportunity)
                                                Catch ex As Exception
                                                    LogError.Write(ex, "DisplayName")
                                                End Try
                                            End If
                                            ' The column named exactly as the data member is
                                            ' always overwritten with the raw value. Each write is
                                            ' logged separately on failure.
                                            If Not cRow.Table.Columns(sDataMember) Is Nothing Then
                                                Try
                                                    cRow(sDataMember) = cFld.GetValue(cOpportunity)
                                                Catch ex As Exception
                                                    LogError.Write(ex, "fieldDisplayName")
                                                End Try
                                            End If
                                    End Select
                                End If
                            End If
                        End If
                    End If
                End If
            Next sDataMember
            ' Written after the loop, so this text form of Status replaces anything the loop
            ' stored in "OPPORTUNITY STATUS". StatusNum keeps the raw value.
            cRow("OPPORTUNITY STATUS") = cOpportunity.Status.ToString

        Catch e As Exception
            Throw New Exception("PopulateOpportunityRowGridEx: Pull opportunity fields.")
        End Try

        Try
            ' Builds comma-and-space joined product names and item numbers, and sums the product
            ' quantities.
            If lPullProductInfo Then
                Dim dTotalQuantity As Decimal = 0.0
                Dim cMissingValue(0) As Object
                cMissingValue(0) = Nothing
                Dim iProduct As Integer = 0


                For Each p As Act.Framework.Opportunities.OpportunityProduct In cOpportunity.GetProducts(Nothing)
                    dTotalQuantity += p.Quantity
                    ' Name and ItemNumber are read late-bound through CallByName. If either
                    ' returns Nothing, ToString throws, and the whole edit is cancelled.
                    Dim productName As String = CallByName(p, "Name", CallType.Get).ToString()
                    Dim prodItemNum As String = CallByName(p, "ItemNumber", CallType.Get).ToString()
                    ' The first product is written as-is only while the column is DBNull. If the
                    ' row already holds text there, every name is appended after it.
                    If cRow("OPPORTUNITY ProductNames") Is DBNull.Value Then
                        cRow("OPPORTUNITY ProductNames") = productName
                        cRow("OPPORTUNITY ProductItemNumbers") = prodItemNum
                    Else
                        cRow("OPPORTUNITY ProductNames") = cRow("OPPORTUNITY ProductNames") + ", " + productName
                        cRow("OPPORTUNITY ProductItemNumbers") = cRow("OPPORTUNITY ProductItemNumbers") + ", " + prodItemNum
                    End If

                Next p
                ' The quantity total is written even with no products, in which case it is 0.
                cRow("OPPORTUNITY TotalQuantity") = dTotalQuantity
            End If
        Catch e As Exception
            Throw New Exception("PopulateOpportunityRowGridEx: TotalQty.")
        End Try
        ' Commits every change made since BeginEdit.
        cRow.EndEdit()
        Catch
            ' Rolls the row back to its state before BeginEdit. The bare Throw rethrows the same
            ' exception with its original stack trace.
            cRow.CancelEdit()
            Throw
        End Try
    End Sub
#End Region


End Class
