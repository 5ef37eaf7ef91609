' Fills one System.Data.DataRow with values read from an Act opportunity so that a Janus GridEX
' grid can show it. The single shared method first walks the grid's root-table columns. For
' columns whose data member starts with "CONTACT ", "COMPANY " or "GROUP ", it pulls field values
' from the records linked to the opportunity. It then writes activity counts and durations,
' associated-record text, fixed opportunity fields, a gross margin ratio, the opportunity fields
' named in a comma-separated list, and product totals. The linked-record, activity, associated and
' product sections are switched by Boolean flags; the fixed fields, gross margin and listed fields
' run on every call. All writes sit between BeginEdit and EndEdit on the row, and each section
' either swallows its errors or rethrows a new exception naming itself.
Imports Act.Framework.Framework
Imports Act.Framework
Imports Act.Framework.Database
Imports Act.Shared
Imports Act.Framework.DataAccess
Imports Act.Considerations
Imports Act.Shared.Collections
Imports Act.Framework.Forms.Legacy
Imports System.ComponentModel
Imports Janus.Windows.GridEX
Imports System.Web
Imports Microsoft.Office.Interop
Imports Word = Microsoft.Office.Interop.Word
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.DocEngine
Partial Public Class Opportunities
#Region "PopulateOpportunityRowGridEx"
    ''' <summary>
    ''' Writes into cRow under names of the form "OPPORTUNITY ...", "CONTACT ...", "COMPANY ..." and
    ''' "GROUP ...". sDataMembers lists data members to fill even when their grid columns are
    ''' hidden, and RTFBox is handed to the RTF conversion for memo fields. Only contact, company
    ''' and group columns are added when missing. A missing fixed OPPORTUNITY column raises an
    ''' error, which its section either swallows or rethrows.
    ''' </summary>
    Public Shared Sub xxxPopulateOpportunityRowGridExMutable(ByVal HostFramework As Act.Framework.ActFramework, ByRef cRow As System.Data.DataRow, ByRef cOpportunity As Act.Framework.Opportunities.Opportunity, ByVal m_Grid As Janus.Windows.GridEX.GridEX, ByVal sDataMembers As String, ByVal RTFBox As System.Windows.Forms.RichTextBox, ByVal lPullActivities As Boolean, ByVal lPullAssociatedGroups As Boolean, ByVal lPullAssociatedCompanies As Boolean, ByVal lPullProductInfo As Boolean, ByVal lPullContacts As Boolean, ByVal lPullCompanies As Boolean, ByVal lPullGroups As Boolean)
        ' Both dates start at DateTime's default value, which the activity loop compares with
        ' Nothing to tell "not yet set" from a real date.
        Dim LastActivityDate As DateTime
        Dim NextActivityDate As DateTime

        ' Groups every assignment below into one edit of the row; the EndEdit at the bottom closes
        ' it.
        cRow.BeginEdit()

        If lPullContacts Then
            Try
                For Each col As GridEXColumn In m_Grid.RootTable.Columns
                    ' The list test is a substring search on the whole sDataMembers text, so a
                    ' member also qualifies when it appears inside a longer listed name.
                    If col.Visible Or sDataMembers.IndexOf(col.DataMember) > -1 Then 'populate Only what's shown to the user!
                        ' The data member is upper-cased before the prefix test, so "Contact Name"
                        ' and "CONTACT Name" both qualify, while the trailing space keeps a name
                        ' like "CONTACTS" out.
                        If col.DataMember.ToString.ToUpper.StartsWith("CONTACT ".ToUpper) Then 'Pull the Contact 
                            Dim contactFieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY(col.DataMember, HostFramework)
                            ' A column whose name resolves to no contact field descriptor is
                            ' skipped and keeps its current value.
                            If Not contactFieldDescriptor Is Nothing Then
                                Dim sConcatDDLC As String = String.Empty
                                ' Every contact linked to the opportunity is visited; with no
                                ' contacts the loop does nothing and the cell is left as it was.
                                For Each act As Act.Framework.Contacts.Contact In cOpportunity.GetContacts(Nothing)
                                    ' For field type 14, each contact's value is written straight
                                    ' into the cell, so the cell ends up with the last contact's
                                    ' value; failures on this write are ignored.
                                    If contactFieldDescriptor.ACTFieldType = 14 Then
                                        Try
                                            cRow.Item(col.DataMember) = contactFieldDescriptor.GetValue(act)
                                        Catch ex As Exception
                                        End Try
                                    Else
                                        ' Other field types build a comma-joined list over all
                                        ' contacts. A Nothing value adds only a separator, and
                                        ' only once the list is non-empty: values Nothing, "B",
                                        ' Nothing, "D" step through "", "B", "B," and end as
                                        ' "B,,D".
                                        Dim old As String = contactFieldDescriptor.GetValue(act)
                                        If Not old Is Nothing Then
                                            sConcatDDLC = sConcatDDLC + IIf(sConcatDDLC = String.Empty, "", ",") + contactFieldDescriptor.GetValue(act).ToString
                                        Else
                                            sConcatDDLC = sConcatDDLC + IIf(sConcatDDLC = String.Empty, "", ",") + String.Empty
                                        End If

                                        ' A missing column is created as a String column so the
                                        ' joined text has a place to go; the column collection's
                                        ' name indexer returns Nothing rather than throwing when
                                        ' the name is absent.
                                        If cRow.Table.Columns(col.DataMember) Is Nothing Then
                                            cRow.Table.Columns.Add(col.DataMember, Type.GetType("System.String"))
                                        End If
                                        ' The cell is rewritten after each contact, so it always
                                        ' holds the list built so far; an empty list, or any
                                        ' failure writing it, leaves DBNull instead.
                                        Try
                                            If sConcatDDLC = String.Empty Then
                                                cRow.Item(col.DataMember) = DBNull.Value
                                            Else
                                                cRow.Item(col.DataMember) = sConcatDDLC
                                            End If
                                        Catch ex As Exception
                                            cRow.Item(col.DataMember) = DBNull.Value
                                        End Try
                                    End If
                                Next act
                            End If
                        End If

                    End If

                Next col
            Catch th As Exception
                ' Any failure in this section is replaced by a new exception carrying only this
                ' fixed text, so the inner exception is lost and none of the later sections run.
                Throw New Exception("PopulateOpportunityRowGridEx: lPullContacts.")
            End Try
        End If

        ' Same procedure as the contact section, for "COMPANY " columns and the companies linked
        ' to the opportunity, including the type 14 last-value rule and the comma-joined list for
        ' other types.
        If lPullCompanies Then
            Try
                For Each col As GridEXColumn In m_Grid.RootTable.Columns
                    If col.Visible Or sDataMembers.IndexOf(col.DataMember) > -1 Then 'populate Only what's shown to the user!
                        If col.DataMember.ToString.ToUpper.StartsWith("COMPANY ".ToUpper) Then 'Pull the Company 
                            Dim companyFieldDescriptor As Act.Framework.Companies.CompanyFieldDescriptor = Companies.GetCompanyFieldDescriptorByANY(col.DataMember, HostFramework)
                            If Not companyFieldDescriptor Is Nothing Then
                                Dim sConcatDDLC As String = String.Empty
                                For Each act As Act.Framework.Companies.Company In cOpportunity.GetCompanies(Nothing)
                                    If companyFieldDescriptor.ACTFieldType = 14 Then
                                        Try
                                            cRow.Item(col.DataMember) = companyFieldDescriptor.GetValue(act)
                                        Catch ex As Exception
                                        End Try
                                    Else
                                        Dim old As String = companyFieldDescriptor.GetValue(act)
                                        If Not old Is Nothing Then
                                            sConcatDDLC = sConcatDDLC + IIf(sConcatDDLC = String.Empty, "", ",") + companyFieldDescriptor.GetValue(act).ToString
                                        Else
                                            sConcatDDLC = sConcatDDLC + IIf(sConcatDDLC = String.Empty, "", ",") + String.Empty
                                        End If

                                        If cRow.Table.Columns(col.DataMember) Is Nothing Then
                                            cRow.Table.Columns.Add(col.DataMember, Type.GetType("System.String"))
                                        End If
                                        Try
                                            If sConcatDDLC = String.Empty Then
                                                cRow.Item(col.DataMember) = DBNull.Value
                                            Else
                                                cRow.Item(col.DataMember) = sConcatDDLC
                                            End If
                                        Catch ex As Exception
                                            cRow.Item(col.DataMember) = DBNull.Value
                                        End Try
                                    End If
                                Next act
                            End If
                        End If

                    End If

                Next col
            Catch th As Exception
                Throw New Exception("PopulateOpportunityRowGridEx: lPullContacts.")
            End Try
        End If

        'Groups---------------------------------------------------------------------------
        If lPullGroups Then
            ' Same procedure again, for "GROUP " columns and the groups linked to the opportunity.
            Try
                For Each col As GridEXColumn In m_Grid.RootTable.Columns
                    If col.Visible Or sDataMembers.IndexOf(col.DataMember) > -1 Then 'populate Only what's shown to the user!
                        If col.DataMember.ToString.ToUpper.StartsWith("GROUP ".ToUpper) Then 'Pull the Group 
                            Dim GroupFieldDescriptor As Act.Framework.Groups.GroupFieldDescriptor = Groups.GetGroupFieldDescriptorByANY(col.DataMember, HostFramework)
                            If Not GroupFieldDescriptor Is Nothing Then
                                Dim sConcatDDLC As String = String.Empty
                                For Each act As Act.Framework.Groups.Group In cOpportunity.GetGroups(Nothing)
                                    If GroupFieldDescriptor.ACTFieldType = 14 Then
                                        Try
                                            cRow.Item(col.DataMember) = GroupFieldDescriptor.GetValue(act)
                                        Catch ex As Exception
                                        End Try
                                    Else
                                        Dim old As String = GroupFieldDescriptor.GetValue(act)
                                        If Not old Is Nothing Then
                                            sConcatDDLC = sConcatDDLC + IIf(sConcatDDLC = String.Empty, "", ",") + GroupFieldDescriptor.GetValue(act).ToString
                                        Else
                                            sConcatDDLC = sConcatDDLC + IIf(sConcatDDLC = String.Empty, "", ",") + String.Empty
                                        End If

                                        If cRow.Table.Columns(col.DataMember) Is Nothing Then
                                            cRow.Table.Columns.Add(col.DataMember, Type.GetType("System.String"))
                                        End If
                                        Try
                                            If sConcatDDLC = String.Empty Then
                                                cRow.Item(col.DataMember) = DBNull.Value
                                            Else
                                                cRow.Item(col.DataMember) = sConcatDDLC
                                            End If
                                        Catch ex As Exception
                                            cRow.Item(col.DataMember) = DBNull.Value
                                        End Try
                                    End If
                                Next act
                            End If
                        End If

                    End If

                Next col
            Catch th As Exception
                Throw New Exception("PopulateOpportunityRowGridEx: lPullGroups.")
            End Try
        End If

        ' Unlike the sections above, this one writes fixed "OPPORTUNITY Activities..." columns
        ' whatever the grid shows, splitting activities by IsCleared into closed and open.
        If lPullActivities Then
            ' Any failure here, including a missing target column, is swallowed, so some activity
            ' cells may already be written while the rest keep their old values.
            Try
                ' Counts and minute totals start from zero on every call.
                Dim iActivitiesOpen As Integer = 0
                Dim iActivitiesClosed As Integer = 0
                Dim iDurationOpen As Integer = 0
                Dim iDurationClosed As Integer = 0
                For Each act As Act.Framework.Activities.Activity In cOpportunity.GetActivities()
                    If act.IsCleared Then
                        If act.IsTimeless Then
                        End If
                        iActivitiesClosed += 1
                        ' DurationValue is divided by 10,000,000 and then by 60 in floating point,
                        ' and adding that to the Integer total rounds the running sum each time.
                        ' For example, a DurationValue of 18,000,000,000 adds 18,000,000,000 /
                        ' 10,000,000 / 60 = 30.
                        iDurationClosed += (act.DurationValue / 10000000) / 60
                        ' The first cleared activity seeds LastActivityDate; later ones replace it
                        ' only when they start later, so it ends as the latest start time.
                        If LastActivityDate = Nothing Then
                            LastActivityDate = act.StartTime
                        End If
                        If act.StartTime > LastActivityDate Then
                            LastActivityDate = act.StartTime
                        End If
                    Else
                        iActivitiesOpen += 1
                        iDurationOpen += (act.DurationValue / 10000000) / 60
                        ' Likewise, the first open activity seeds NextActivityDate and the
                        ' earliest start time wins, whether or not that time has already passed.
                        If NextActivityDate = Nothing Then
                            NextActivityDate = act.StartTime
                        End If
                        If act.StartTime < NextActivityDate Then
                            NextActivityDate = act.StartTime
                        End If
                    End If
                Next act

                cRow.Item("OPPORTUNITY ActivitiesOpen") = iActivitiesOpen
                cRow.Item("OPPORTUNITY ActivitiesClosed") = iActivitiesClosed
                ' The ratio is stored only when the total count is nonzero, and a zero total
                ' stores 0. For example, 3 open and 1 closed gives 1 / 4 = 0.25.
                If iActivitiesOpen + iActivitiesClosed <> 0 Then
                    cRow.Item("OPPORTUNITY ActivitiesClosedPercentage") = iActivitiesClosed / (iActivitiesOpen + iActivitiesClosed)
                Else
                    cRow.Item("OPPORTUNITY ActivitiesClosedPercentage") = 0
                End If

                ' With no open activity, or below with no cleared one, the date is still at its
                ' default and is stored as DBNull rather than as a date.
                If NextActivityDate = Nothing Then
                    cRow.Item("OPPORTUNITY ActivitiesNext") = System.DBNull.Value
                Else
                    cRow.Item("OPPORTUNITY ActivitiesNext") = NextActivityDate
                End If

                If LastActivityDate = Nothing Then
                    cRow.Item("OPPORTUNITY ActivitiesLast") = System.DBNull.Value
                Else
                    cRow.Item("OPPORTUNITY ActivitiesLast") = LastActivityDate
                End If

                cRow.Item("OPPORTUNITY ActivitiesOpenDuration") = iDurationOpen
                cRow.Item("OPPORTUNITY ActivitiesClosedDuration") = iDurationClosed
                ' Same zero guard as the count ratio, applied to minutes: 30 closed and 90 open
                ' minutes give 30 / 120 = 0.25.
                If iDurationOpen + iDurationClosed <> 0 Then
                    cRow.Item("OPPORTUNITY ActivitiesClosedPercentageDuration") = iDurationClosed / (iDurationOpen + iDurationClosed)
                Else
                    cRow.Item("OPPORTUNITY ActivitiesClosedPercentageDuration") = 0
                End If

            Catch ex As Exception
            End Try
        End If
        '--------------------------------------------------------------------------------
        Try

            ' Each associated-text cell is filled from a helper of this class only when its flag
            ' is set; a failure in either is rethrown with a fixed message.
            If lPullAssociatedGroups Then
                cRow.Item("OPPORTUNITY AssociatedGroups") = GetAssociatedGroupsTextMutable(HostFramework, cOpportunity)
            End If

            If lPullAssociatedCompanies Then
                cRow.Item("OPPORTUNITY AssociatedCompanies") = GetAssociatedCompaniesTextMutable(HostFramework, cOpportunity)
            End If
        Catch ex As Exception
            Throw New Exception("PopulateOpportunityRowGridExMutable: GetAssociatedContactsTextMutable")
        End Try


        ' These fields are written on every call, whatever the flags, so the company text is
        ' fetched here even when lPullAssociatedCompanies already fetched it.
        Try
            cRow.Item("OPPORTUNITY CompanyNames") = GetAssociatedCompaniesTextMutable(HostFramework, cOpportunity)
            cRow.Item("OPPORTUNITY ContactNames") = GetAssociatedContactsTextMutable(HostFramework, cOpportunity)

            cRow.Item("OPPORTUNITY OpportunityID") = cOpportunity.ID.ToString
            cRow.Item("OPPORTUNITY Record Manager") = cOpportunity.RecordManager

            cRow.Item("OPPORTUNITY WEIGHTED_TOTAL") = cOpportunity.WeightedTotal
            cRow.Item("OPPORTUNITY Total") = cOpportunity.ProductTotal
            cRow.Item("OPPORTUNITY Access_Level") = cOpportunity.AccessType.ToString()
            ' Copies the ContactNames cell written just above, so this line must stay after that
            ' assignment.
            cRow.Item("OPPORTUNITY ASSOCIATED_WITH") = cRow.Item("OPPORTUNITY ContactNames")
            cRow.Item("OPPORTUNITY CREATE_DATE") = cOpportunity.CreateDate
            cRow.Item("OPPORTUNITY ACTUAL_CLOSE_DATE") = cOpportunity.ActualCloseDate
            cRow.Item("OPPORTUNITY DAYS_OPEN") = cOpportunity.DaysOpen
            cRow.Item("OPPORTUNITY EDIT_DATE") = cOpportunity.EditDate
            cRow.Item("OPPORTUNITY ESTIMATED_CLOSE_DATE") = cOpportunity.EstimatedCloseDate
            cRow.Item("OPPORTUNITY GROSS_MARGIN") = cOpportunity.GrossMargin
            cRow.Item("OPPORTUNITY EDITUSERNAME") = cOpportunity.LastEditor
            cRow.Item("OPPORTUNITY CREATEUSERNAME") = cOpportunity.Creator
            ' DataRow column names are matched case-sensitively first and then case-insensitively,
            ' so if the table holds only one of "Record Manager" and "RECORD MANAGER", both
            ' assignments land in that column.
            cRow.Item("OPPORTUNITY RECORD MANAGER") = cOpportunity.RecordManager
            ' OpenDate, Status and Reason share one guard: a failure on any of them skips the rest
            ' of those three, but not the fields after.
            Try
                cRow.Item("OPPORTUNITY OPEN_DATE") = cOpportunity.OpenDate
                cRow.Item("OPPORTUNITY StatusNum") = cOpportunity.Status
                cRow.Item("OPPORTUNITY REASON") = cOpportunity.Reason
            Catch ex As Exception
                Dim sDummy As String = ""
            End Try

            ' Each of the eight user fields has its own guard, so one failing read does not stop
            ' the others, and a DBNull value is not copied, leaving whatever the cell held before.
            Try
                If cOpportunity.User1 IsNot DBNull.Value Then
                    cRow.Item("OPPORTUNITY OPPORTUNITY_FIELD_1") = cOpportunity.User1
                End If

            Catch ex As Exception
                Dim sDummy As String = ""
            End Try
            Try
                If cOpportunity.User2 IsNot DBNull.Value Then
                    cRow.Item("OPPORTUNITY OPPORTUNITY_FIELD_2") = cOpportunity.User2
                End If
            Catch ex As Exception
                Dim sDummy As String = ""
            End Try
            Try
                If cOpportunity.User3 IsNot DBNull.Value Then
                    cRow.Item("OPPORTUNITY OPPORTUNITY_FIELD_3") = cOpportunity.User3
                End If
            Catch ex As Exception
                Dim sDummy As String = ""
            End Try
            Try
                If cOpportunity.User4 IsNot DBNull.Value Then
                    cRow.Item("OPPORTUNITY OPPORTUNITY_FIELD_4") = cOpportunity.User4
                End If
            Catch ex As Exception
                Dim sDummy As String = ""
            End Try
            Try
                If cOpportunity.User5 IsNot DBNull.Value Then
                    cRow.Item("OPPORTUNITY OPPORTUNITY_FIELD_5") = cOpportunity.User5
                End If
            Catch ex As Exception
                Dim sDummy As String = ""
            End Try
            Try
                If cOpportunity.User6 IsNot DBNull.Value Then
                    cRow.Item("OPPORTUNITY OPPORTUNITY_FIELD_6") = cOpportunity.User6
                End If
            Catch ex As Exception
                Dim sDummy As String = ""
            End Try
            Try
                If cOpportunity.User7 IsNot DBNull.Value Then
                    cRow.Item("OPPORTUNITY OPPORTUNITY_FIELD_7") = cOpportunity.User7
                End If
            Catch ex As Exception
                Dim sDummy As String = ""
            End Try
            Try
                If cOpportunity.User8 IsNot DBNull.Value Then
                    cRow.Item("OPPORTUNITY OPPORTUNITY_FIELD_8") = cOpportunity.User8
                End If
            Catch ex As Exception
                Dim sDummy As String = ""
            End Try
            cRow.Item("OPPORTUNITY Private") = cOpportunity.IsPrivate
            cRow.Item("OPPORTUNITY PROBABILITY_OF_CLOSE") = cOpportunity.Probability
            ' This reads through Stage and its Process, so if either is Nothing the error ends the
            ' section and the name fields below stay unwritten.
            cRow.Item("OPPORTUNITY PROCESS") = cOpportunity.Stage.Process.Name
            cRow.Item("OPPORTUNITY Record Creator") = cOpportunity.RecordCreator

            ' The name goes into three column spellings; a Nothing name stores an empty string in
            ' each rather than DBNull.
            If Not cOpportunity.Name Is Nothing Then
                cRow.Item("OPPORTUNITY NAME") = cOpportunity.Name.ToString
                cRow.Item("OPPORTUNITY OPPORTUNITY NAME") = cOpportunity.Name.ToString
                cRow.Item("OPPORTUNITY OPPORTUNITY_NAME") = cOpportunity.Name.ToString
            Else
                cRow.Item("OPPORTUNITY NAME") = String.Empty
                cRow.Item("OPPORTUNITY OPPORTUNITY NAME") = String.Empty
                cRow.Item("OPPORTUNITY OPPORTUNITY_NAME") = String.Empty
            End If

            ' The existence test relies on the case-insensitive fallback of the column lookup, so
            ' it finds a column named "OpportunityID" and writes the bare ID there too.
            If Not cRow.Table.Columns("OPPORTUNITYID") Is Nothing Then

                cRow.Item("OpportunityID") = cOpportunity.ID.ToString

            End If
        Catch ex As Exception
            ' Unlike the earlier sections, this rethrow keeps the inner exception's message in its
            ' text.
            Throw New Exception("PopulateOpportunityRowGridEx: Pull System Fields. " & ex.Message)
        End Try

        'Gross Margin Percentage------------------------------------------------------
        Try
            Dim dExtendedAmount As Decimal = Nothing
            ' The amount comes from the descriptor found for the column name "TOTALEXTENDEDAMT".
            ' If that lookup returns Nothing or the value does not convert to Decimal, the error
            ' is swallowed below and the percentage cell is left unchanged.
            dExtendedAmount = CType(GetOpportunityFieldDescriptorByColumnNameMutable(HostFramework, "TOTALEXTENDEDAMT").GetValue(cOpportunity), Decimal)

            ' Both values are rounded to Integer before the zero tests, so an amount such as 0.4
            ' also stores 0, and a value beyond the Integer range raises an error that is
            ' swallowed. The formula equals margin over amount: a margin of 50 on 200 gives 1 -
            ' (150 / 200) = 0.25.
            If CType(cOpportunity.GrossMargin, Integer) <> 0 And CType(dExtendedAmount, Integer) <> 0 Then
                cRow.Item("OPPORTUNITY GrossMarginPercentage") = 1 - ((dExtendedAmount - cOpportunity.GrossMargin) / dExtendedAmount)
            Else
                cRow.Item("OPPORTUNITY GrossMarginPercentage") = 0
            End If
        Catch ex As Exception

        End Try

        'Now populate opportunity specific columns----------------------------------------------------
        Try
            ' Only entries beginning with the exact, case-sensitive prefix "OPPORTUNITY " are
            ' used; entries are not trimmed, so one written with a space after its comma is
            ' skipped.
            For Each sField As String In sDataMembers.Split(New Char() {","c})
                If sField.StartsWith("OPPORTUNITY ") Then
                    If Not m_Grid.RootTable.Columns(sField) Is Nothing Then
                        ' The descriptor comes from the grid column's Tag, so only columns whose
                        ' Tag holds a MutableEntityFieldDescriptor are filled, and a Nothing value
                        ' from it leaves every related cell untouched.
                        If TypeOf m_Grid.RootTable.Columns(sField).Tag Is Act.Framework.MutableEntities.MutableEntityFieldDescriptor Then
                            Dim fieldDescriptor As Act.Framework.MutableEntities.MutableEntityFieldDescriptor = Nothing
                            fieldDescriptor = CType(m_Grid.RootTable.Columns(sField).Tag, Act.Framework.MutableEntities.MutableEntityFieldDescriptor)
                            If Not fieldDescriptor Is Nothing Then
                                If Not fieldDescriptor.GetValue(cOpportunity) Is Nothing Then
                                    Select Case fieldDescriptor.ACTFieldType
                                        ' Memo values are converted from RTF to plain text through
                                        ' RTFBox and written under the alias and display-name
                                        ' columns when those exist; this branch writes nothing
                                        ' under the sField name directly.
                                        Case Act.Framework.Database.FieldDataType.MEMO
                                            If Not fieldDescriptor.Alias Is Nothing Then
                                                If Not cRow.Table.Columns("OPPORTUNITY " & fieldDescriptor.Alias) Is Nothing Then
                                                    Try
                                                        cRow.Item("OPPORTUNITY " & fieldDescriptor.Alias) = RTF.ConvertRTFtoTXT(fieldDescriptor.GetValue(cOpportunity), RTFBox)
                                                    Catch ex As Exception
                                                        Gallanex.Common.Utilities.LogError.Write(ex, "")
                                                    End Try
                                                End If
                                            End If
                                            If Not cRow.Table.Columns("OPPORTUNITY " & fieldDescriptor.DisplayName) Is Nothing Then
                                                Try
                                                    cRow.Item("OPPORTUNITY " & fieldDescriptor.DisplayName) = RTF.ConvertRTFtoTXT(fieldDescriptor.GetValue(cOpportunity), RTFBox)
                                                Catch ex As Exception
                                                    Gallanex.Common.Utilities.LogError.Write(ex, "")
                                                End Try
                                            End If

                                        Case Else
                                            ' For other types, the alias column is written only
                                            ' while it still holds DBNull, so a value already
                                            ' there is kept, while the display-name and sField
                                            ' columns are always overwritten. Each write logs its
                                            ' own error and moves on.
                                            If Not fieldDescriptor.Alias Is Nothing Then
                                                If Not cRow.Table.Columns("OPPORTUNITY " & fieldDescriptor.Alias) Is Nothing Then
                                                    Try
                                                        If cRow.Item("OPPORTUNITY " & fieldDescriptor.Alias) Is DBNull.Value Then
                                                            cRow.Item("OPPORTUNITY " & fieldDescriptor.Alias) = fieldDescriptor.GetValue(cOpportunity)
                                                        End If
                                                    Catch ex As Exception
                                                        Gallanex.Common.Utilities.LogError.Write(ex, "Alias")
                                                    End Try
                                                End If
                                            End If
                                            If Not cRow.Table.Columns("OPPORTUNITY " & fieldDescriptor.DisplayName) Is Nothing Then
                                                Try
                                                    cRow.Item("OPPORTUNITY " & fieldDescriptor.DisplayName) = fieldDescriptor.GetValue(cOpportunity)
                                                Catch ex As Exception
                                                    Gallanex.Common.Utilities.LogError.Write(ex, "DisplayName")
                                                End Try
                                            End If

                                            If Not cRow.Table.Columns(sField) Is Nothing Then
                                                Try
                                                    cRow.Item(sField) = fieldDescriptor.GetValue(cOpportunity)
                                                Catch ex As Exception
                                                    Gallanex.Common.Utilities.LogError.Write(ex, "fieldDisplayName")
                                                End Try
                                            End If
                                    End Select
                                End If
                            End If
                        End If
                    End If
                End If
            Next
            ' StatusNum above holds the raw Status value, while STATUS gets its ToString text,
            ' written after the loop so it replaces anything the loop put in that column.
            cRow.Item("OPPORTUNITY STATUS") = cOpportunity.Status.ToString()
        Catch ex As Exception
            ' Failures outside the per-cell guards, such as reading the grid column, its Tag or
            ' the descriptor value, are rethrown with a fixed message.
            Throw New Exception("PopulateOpportunityRowGridEx: Pull opportunity fields.")
        End Try

        'Product Specific---------------------------------------------------------------
        Try
            ' Product names and item numbers are joined with ", " in the order GetProducts returns
            ' them, and quantities are summed: products "A" and "B" with quantities 2 and 3 give
            ' "A, B" and 5.
            If lPullProductInfo Then

                Dim decTotalQuantity As Decimal = 0

                Dim args(0) As Object
                args(0) = Nothing
                Dim iArg As Integer = 0

                For Each actProduct As Act.Framework.Opportunities.OpportunityProduct In cOpportunity.GetProducts(Nothing)
                    decTotalQuantity += actProduct.Quantity
                    ' Name and ItemNumber are read late-bound through CallByName; a Nothing result
                    ' fails on ToString and ends the section with the rethrown error below.
                    Dim sProductName As String = CallByName(actProduct, "Name", CallType.Get).ToString
                    Dim sProductItemNumber As String = CallByName(actProduct, "ItemNumber", CallType.Get).ToString
                    ' The join restarts only when the names cell is DBNull, so a row that already
                    ' holds product names gets the new ones appended after them, and the
                    ' item-number cell follows the names cell's state rather than its own.
                    If cRow.Item("OPPORTUNITY ProductNames") Is DBNull.Value Then
                        cRow.Item("OPPORTUNITY ProductNames") = sProductName
                        cRow.Item("OPPORTUNITY ProductItemNumbers") = sProductItemNumber
                    Else
                        cRow.Item("OPPORTUNITY ProductNames") = cRow.Item("OPPORTUNITY ProductNames") + ", " + sProductName
                        cRow.Item("OPPORTUNITY ProductItemNumbers") = cRow.Item("OPPORTUNITY ProductItemNumbers") + ", " + sProductItemNumber
                    End If
                Next
                cRow.Item("OPPORTUNITY TotalQuantity") = decTotalQuantity
            End If
        Catch ex As Exception
            Throw New Exception("PopulateOpportunityRowGridEx: TotalQty.")
        End Try
        ' Reached only when no section rethrew; an exception leaves the row inside the edit begun
        ' at the top, holding whatever was assigned up to that point.
        cRow.EndEdit()

    End Sub
#End Region

End Class
