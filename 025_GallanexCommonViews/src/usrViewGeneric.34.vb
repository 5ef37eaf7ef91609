' Handles two row events of a Janus GridEX grid that shows Act! framework data. When the control
' is in virtual mode, LoadingRow fetches the framework object behind each record row, chosen by
' HostTableName, and passes it to PopulateGridExRow. Otherwise it rewrites each visible cell's
' display text: ages, date formats, RTF memos, joined contact names and GUIDs resolved to entity
' names. FormattingRow fills the virtual-mode total row from one SQL aggregate query while
' NeedToRefreshTotalRows is set, and caches each result in the column's CellToolTipText so later
' passes reuse it without querying. Exceptions in either handler are logged, not rethrown.
Imports Act.Framework.Activities
Imports Act.Framework.Addresses
Imports Act.Framework.Companies
Imports Act.Framework.Contacts
Imports Act.Framework.Groups
Imports Act.Framework.Histories
Imports Act.Framework.MarketingCampaigns
Imports Act.Framework.Notes
Imports Act.Framework.Opportunities
Imports Act.Framework.Persistence
Imports Act.Framework.Reporting
Imports Act.Shared.Collections
Imports Janus.Windows.GridEX
Imports Act.Framework.Segments
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.Utilities

Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

#Region " Grid Events "

    ''' <summary>
    ''' Works in one of two ways: in virtual mode it supplies row content from framework objects,
    ''' and in bound mode it only changes the displayed text of values the grid already holds.
    ''' </summary>
    Private Sub GridEX1_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs)
        If _VirtualMode Then
            ' Only record rows get framework data, so group headers and total rows pass through
            ' untouched.
            If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
                Try
                    ' Each case fills exactly one of PopulateGridExRow's ten object slots after
                    ' the row and leaves the rest Nothing. Slot 1 holds a custom sub-entity, 2
                    ' contacts, 3 companies, 4 groups, 5 opportunities, 7 an activity, 8 a history
                    ' row and 9 a note row. A table with no case here leaves the row empty.
                    Select Case HostTableName

                        ' Division rows are filled through the company-list slot.
                        Case Classes.ACTData.ACTTableName.Division
                            PopulateGridExRow(e.Row, Nothing, Nothing, GetCompanyList(e.Row), Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)

                        Case Classes.ACTData.ACTTableName.Contacts
                            PopulateGridExRow(e.Row, Nothing, GetContactList(e.Row), Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)

                        ' Personnel takes the same contact-list path as Contacts.
                        Case Classes.ACTData.ACTTableName.Personnel
                            PopulateGridExRow(e.Row, Nothing, GetContactList(e.Row), Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)

                        Case Classes.ACTData.ACTTableName.CustomEntity1
                            PopulateGridExRow(e.Row, GetCustomSubEntity(e.Row), Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)

                        Case Classes.ACTData.ACTTableName.Groups
                            PopulateGridExRow(e.Row, Nothing, Nothing, Nothing, GetGroupList(e.Row), Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)

                        Case Classes.ACTData.ACTTableName.Histories
                            PopulateGridExRow(e.Row, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, GetHistoryAsDataRow(e.Row), Nothing, Nothing)

                        Case Classes.ACTData.ACTTableName.Notes
                            PopulateGridExRow(e.Row, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, GetNoteAsDataRow(e.Row), Nothing)

                        Case Classes.ACTData.ACTTableName.Opportunities
                            PopulateGridExRow(e.Row, Nothing, Nothing, Nothing, Nothing, GetOpportunityList(e.Row), Nothing, Nothing, Nothing, Nothing, Nothing)

                        Case Classes.ACTData.ACTTableName.Activities
                            Dim oActivity As Activity = GetActivity(e.Row)
                            PopulateGridExRow(e.Row, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, oActivity, Nothing, Nothing, Nothing)

                    End Select

                Catch ex As Exception
                    ' The tag tells virtual-mode failures apart from the bound-mode tag below; the
                    ' row stays as loaded so far.
                    LogError.Write(ex, "LoadingRow:PopulateGridExRow")
                End Try
            End If

        Else
            Try
                For Each cell As GridEXCell In e.Row.Cells
                    ' Hidden columns are skipped, which also spares the per-cell entity lookups
                    ' further down.
                    If Not cell.Column.Visible Then
                        Continue For
                    End If

                    ' Formatting needs a real value, except for Memo columns, which are converted
                    ' even when the value is null or DBNull.
                    If (cell.Value IsNot System.DBNull.Value And cell.Value IsNot Nothing) Or cell.Column.FormatString = "Memo" Then

                        ' The column's FormatString doubles as a directive. AGE codes pick the
                        ' interval for CalculateAge, Memo and Picture are special, and anything
                        ' else is treated as a .NET date format.
                        Select Case cell.Column.FormatString
                            Case "AGE:D"
                                If IsDate(cell.Value) Then
                                    ' Only Text is replaced, so the cell value stays a date, and a
                                    ' value that IsDate rejects keeps its original text.
                                    cell.Text = Gallanex.Common.Utilities.DateStrings.CalculateAge(CDate(cell.Value), Gallanex.Common.Utilities.DateStrings.AgeInterval.Days)
                                End If
                            Case "AGE:M"
                                If IsDate(cell.Value) Then
                                    cell.Text = Gallanex.Common.Utilities.DateStrings.CalculateAge(CDate(cell.Value), Gallanex.Common.Utilities.DateStrings.AgeInterval.Months)
                                End If
                            Case "AGE:MD"
                                If IsDate(cell.Value) Then
                                    cell.Text = Gallanex.Common.Utilities.DateStrings.CalculateAge(CDate(cell.Value), Gallanex.Common.Utilities.DateStrings.AgeInterval.MonthsDays)
                                End If
                            Case "AGE:Y"
                                If IsDate(cell.Value) Then
                                    cell.Text = Gallanex.Common.Utilities.DateStrings.CalculateAge(CDate(cell.Value), Gallanex.Common.Utilities.DateStrings.AgeInterval.Yeas)
                                End If
                            Case "AGE:YM"
                                If IsDate(cell.Value) Then
                                    cell.Text = Gallanex.Common.Utilities.DateStrings.CalculateAge(CDate(cell.Value), Gallanex.Common.Utilities.DateStrings.AgeInterval.YearsMonths)
                                End If
                            Case "AGE:YMD"
                                If IsDate(cell.Value) Then
                                    cell.Text = Gallanex.Common.Utilities.DateStrings.CalculateAge(CDate(cell.Value), Gallanex.Common.Utilities.DateStrings.AgeInterval.YearsMonthsDays)
                                End If
                            Case "Memo"
                                ' The RTF markup is stripped to plain text with RTFTextBox as the
                                ' conversion helper, so that control must exist before rows load.
                                cell.Text = Classes.RTF.ConvertRTFtoTXT(cell.Text.ToString(), RTFTextBox)
                            ' Picture cells are left for the grid to render.
                            Case "Picture"
                                ' do nothing
                            Case Else
                                ' An empty format string leaves the text alone, and so does a
                                ' value that is not a date.
                                If cell.Column.FormatString <> String.Empty Then
                                    If IsDate(cell.Value) Then
                                        cell.Text = Convert.ToDateTime(cell.Value.ToString()).ToString(cell.Column.FormatString)
                                        ' Any formatted result containing "9999" is blanked,
                                        ' whichever format produced it.
                                        If cell.Text.Contains("9999") Then
                                            cell.Text = ""
                                        End If
                                        ' Only an exact "12:00 AM" result becomes "Timeless". This
                                        ' happens with a time-only format such as "h:mm tt" on a
                                        ' midnight value, while a format that also prints the date
                                        ' never matches.
                                        If cell.Text = "12:00 AM" Then
                                            cell.Text = "Timeless"
                                        End If
                                    End If
                                Else
                                End If
                        End Select

                    Else
                    End If

                    ' This second Select runs for every visible cell, whatever the first one did,
                    ' so GUID resolution sees the text after date formatting.
                    Select Case cell.Column.FormatString
                        ' The names of the sub-entity's linked contacts whose type is Contact are
                        ' joined with ", ". For example, contacts "Ann Lee" and "Bo Ray" give "Ann
                        ' Lee, Bo Ray".
                        Case "CONTACT Contacts - No Users"
                            Dim concatName As String = String.Empty
                            ' When the row has no custom sub-entity, the cell keeps its existing
                            ' text.
                            If GetCustomSubEntity(e.Row) IsNot Nothing Then
                                For Each subContact As Contact In GetCustomSubEntity(e.Row).GetContacts(Nothing)
                                    If subContact.ContactType = Act.Framework.Contacts.ContactType.Contact Then
                                        If subContact.FullName <> Nothing Then
                                            ' The IIf puts a separator in front of every name
                                            ' except the first.
                                            concatName = IIf(concatName = String.Empty, "", concatName & ", ") + subContact.FullName
                                        Else
                                            concatName = IIf(concatName = String.Empty, "", concatName & ", ") + String.Empty
                                        End If
                                    End If
                                Next
                                ' CompareTarget is set on the whole column, so sorting and
                                ' comparing use the joined names instead of the underlying value.
                                cell.Column.CompareTarget = ColumnCompareTarget.Text
                                cell.Text = concatName
                            End If
                        ' Same joining as above, but keeps only linked contacts of type User.
                        Case "CONTACT Contacts - User Only"
                            Dim concatName As String = String.Empty
                            If GetCustomSubEntity(e.Row) IsNot Nothing Then
                                For Each subContact As Contact In GetCustomSubEntity(e.Row).GetContacts(Nothing)
                                    If subContact.ContactType = Act.Framework.Contacts.ContactType.User Then
                                        If subContact.FullName <> Nothing Then
                                            concatName = IIf(concatName = String.Empty, "", concatName & ", ") + subContact.FullName
                                        Else
                                            concatName = IIf(concatName = String.Empty, "", concatName & ", ") + String.Empty
                                        End If
                                    End If
                                Next
                                cell.Column.CompareTarget = ColumnCompareTarget.Text
                                cell.Text = concatName
                            End If

                        Case Else

                            ' A 36-character text that passes IsGUID in a Text column is treated
                            ' as a record reference. The cheap length test runs first so most
                            ' cells skip the GUID parse.
                            If cell.Text.Length = 36 AndAlso Gallanex.Common.Data.SQL.IsGUID(cell.Text) AndAlso cell.Column.ColumnType = Janus.Windows.GridEX.ColumnType.Text Then

                                Dim found As Boolean = False
                                ' Entity types are tried in a fixed order: contact, opportunity,
                                ' company, group, history, then note. The first match supplies the
                                ' name and stops the search, so a miss on every type costs six
                                ' lookups and leaves the GUID text showing.
                                Dim oContact As Contact = Classes.Contacts.GetContactByGuid(HostFramework, New Guid(cell.Text))
                                If oContact IsNot Nothing Then
                                    ' The display text comes from the matching name field
                                    ' descriptor, which must be set before rows load.
                                    cell.Text = vContactNameFieldDescriptor.GetValue(oContact)
                                    If cell.Column.ColumnType <> Janus.Windows.GridEX.ColumnType.Text Then
                                        cell.Column.ColumnType = Janus.Windows.GridEX.ColumnType.Text
                                    End If
                                    found = True
                                End If

                                ' Reached only when no contact has this GUID.
                                If Not found Then
                                    Dim oOpportunity As Opportunity = Classes.Opportunities.GetOpportunityByGuid(HostFramework, New Guid(cell.Text))
                                    If oOpportunity IsNot Nothing Then
                                        cell.Text = vOpportunityNameFieldDescriptor.GetValue(oOpportunity)
                                        If cell.Column.ColumnType <> Janus.Windows.GridEX.ColumnType.Text Then
                                            cell.Column.ColumnType = Janus.Windows.GridEX.ColumnType.Text
                                        End If
                                        found = True
                                    End If
                                End If

                                If Not found Then
                                    Dim oCompany As Act.Framework.Companies.Company = Classes.Companies.GetCompanyByGuid(HostFramework, New Guid(cell.Text))
                                    If oCompany IsNot Nothing Then
                                        cell.Text = vCompanyNameFieldDescriptor.GetValue(oCompany)
                                        If cell.Column.ColumnType <> Janus.Windows.GridEX.ColumnType.Text Then
                                            cell.Column.ColumnType = Janus.Windows.GridEX.ColumnType.Text
                                        End If
                                        found = True
                                    End If
                                End If

                                If Not found Then
                                    Dim oGroup As Group = Classes.Groups.GetGroupByGuid(HostFramework, New Guid(cell.Text))
                                    If oGroup IsNot Nothing Then
                                        cell.Text = vGroupNameFieldDescriptor.GetValue(oGroup)
                                        If cell.Column.ColumnType <> Janus.Windows.GridEX.ColumnType.Text Then
                                            cell.Column.ColumnType = Janus.Windows.GridEX.ColumnType.Text
                                        End If
                                        found = True
                                    End If
                                End If

                                If Not found Then
                                    Dim oHistory As Act.Framework.Histories.History = Classes.Histories.GetHistoryByGuid(HostFramework, New Guid(cell.Text))
                                    If oHistory IsNot Nothing Then
                                        cell.Text = vHistoryNameFieldDescriptor.GetValue(oHistory)
                                        If cell.Column.ColumnType <> Janus.Windows.GridEX.ColumnType.Text Then
                                            cell.Column.ColumnType = Janus.Windows.GridEX.ColumnType.Text
                                        End If
                                        found = True
                                    End If
                                End If

                                If Not found Then
                                    Dim oNote As Act.Framework.Notes.Note = Classes.Notes.GetNoteByGuid(HostFramework, New Guid(cell.Text))
                                    If oNote IsNot Nothing Then
                                        cell.Text = vNoteNameFieldDescriptor.GetValue(oNote)
                                        If cell.Column.ColumnType <> Janus.Windows.GridEX.ColumnType.Text Then
                                            cell.Column.ColumnType = Janus.Windows.GridEX.ColumnType.Text
                                        End If
                                        found = True
                                    End If
                                End If

                            End If

                    End Select

                Next
            Catch ex As Exception
                ' An exception here stops formatting for the remaining cells of this row only;
                ' later rows still load.
                LogError.Write(ex, "LoadingRow:FormattingGridExRow")
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Builds the footer totals for virtual mode, where the grid cannot aggregate rows it has not
    ''' loaded. In bound mode nothing is done.
    ''' </summary>
    Private Sub GridEX1_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs)
        If _VirtualMode Then
            If e.Row.RowType = RowType.TotalRow Then
                Try
                    Dim aggregate As String = String.Empty
                    For Each col As Janus.Windows.GridEX.GridEXColumn In Me.usrGridExGeneric.GridEX.RootTable.Columns
                        If col.Visible And col.AggregateFunction <> AggregateFunction.None Then
                            ' On a refresh pass, SQL select items are built. On any other pass the
                            ' cached total is copied back from the column's CellToolTipText, so
                            ' the database is hit once per refresh.
                            If NeedToRefreshTotalRows Then

                                Dim item As String = String.Empty
                                ' Only columns whose DataMember starts with the upper-cased
                                ' EntityName take part, and the field is the text after the first
                                ' space. For example, DataMember "CONTACT Revenue" with key "Rev"
                                ' and Sum gives "SUM([Revenue]) AS [Rev]". With no space, IndexOf
                                ' returns -1 and the whole DataMember is used.
                                If col.DataMember.StartsWith(EntityName.ToUpper) Then
                                    Select Case col.AggregateFunction
                                        Case AggregateFunction.Average
                                            item = "AVG([" + col.DataMember.Substring(col.DataMember.IndexOf(" ") + 1) + "]) AS [" + col.Key + "]"
                                        Case AggregateFunction.Count
                                            item = "COUNT([" + col.DataMember.Substring(col.DataMember.IndexOf(" ") + 1) + "]) AS [" + col.Key + "]"
                                        Case AggregateFunction.Maximum
                                            item = "MAX([" + col.DataMember.Substring(col.DataMember.IndexOf(" ") + 1) + "]) AS [" + col.Key + "]"
                                        Case AggregateFunction.Minimum
                                            item = "MIN([" + col.DataMember.Substring(col.DataMember.IndexOf(" ") + 1) + "]) AS [" + col.Key + "]"
                                        Case AggregateFunction.Sum
                                            item = "SUM([" + col.DataMember.Substring(col.DataMember.IndexOf(" ") + 1) + "]) AS [" + col.Key + "]"
                                        Case AggregateFunction.WeightedAverage
                                            item = "COUNT([" + col.DataMember.Substring(col.DataMember.IndexOf(" ") + 1) + "]) AS [" + col.Key + "]"

                                    End Select

                                    ' Items are joined with " , " into one select list, so all
                                    ' totals come back in a single row.
                                    If item <> String.Empty Then
                                        aggregate += IIf(aggregate = String.Empty, "", " , ") + item
                                    End If
                                End If
                            Else
                                e.Row.Cells(col.Key).Text = col.CellToolTipText
                            End If
                        End If
                    Next
                    ' The flag is cleared before the query runs. If the query throws, the next
                    ' pass shows the cached tooltip text instead of retrying.
                    NeedToRefreshTotalRows = False

                    If aggregate <> String.Empty Then

                        ' No query is issued for Activities, so their aggregate cells stay blank
                        ' on a refresh pass.
                        If Me.HostTableName <> Classes.ACTData.ACTTableName.Activities Then

                            ' The query covers the whole EntityName table with no filter. Each
                            ' alias equals a grid column key, which is how results map back to
                            ' cells by name.
                            Dim dt As DataTable = Gallanex.Common.Data.SQL.getSQLDataTable(Me.HostFramework, 2, "SELECT " + aggregate + " FROM " + Me.EntityName, "Math")
                            ' A Nothing result leaves the totals as they were. Otherwise the code
                            ' reads row 0 without first checking that a row exists.
                            If dt IsNot Nothing Then
                                For Each col As DataColumn In dt.Columns
                                    ' Only Integer and Decimal results are formatted with the
                                    ' column's TotalFormatString. Any other type, including DBNull
                                    ' from an empty table or a Double average, is shown as "na".
                                    If TypeOf dt.Rows.Item(0).Item(col.ColumnName) Is Integer Then
                                        e.Row.Cells(col.ColumnName).Text = DirectCast(dt.Rows.Item(0).Item(col.ColumnName), Integer).ToString(Me.usrGridExGeneric.GridEX.RootTable.Columns(col.ColumnName).TotalFormatString)
                                    ElseIf TypeOf dt.Rows.Item(0).Item(col.ColumnName) Is Decimal Then
                                        e.Row.Cells(col.ColumnName).Text = DirectCast(dt.Rows.Item(0).Item(col.ColumnName), Decimal).ToString(Me.usrGridExGeneric.GridEX.RootTable.Columns(col.ColumnName).TotalFormatString)
                                    Else
                                        e.Row.Cells(col.ColumnName).Text = "na"
                                    End If
                                    ' CellToolTipText is the cache read back on non-refresh
                                    ' passes. As a side effect, the total also appears as the
                                    ' column's cell tooltip.
                                    Me.usrGridExGeneric.GridEX.RootTable.Columns(col.ColumnName).CellToolTipText = e.Row.Cells(col.ColumnName).Text

                                Next
                            End If
                        End If
                    End If


                    ' The first cell is labelled "Total:" only when its own column has no
                    ' aggregate, so an aggregated first column keeps its figure.
                    If e.Row.Cells(0).Column.AggregateFunction = AggregateFunction.None Then
                        e.Row.Cells(0).Text = "Total:"
                    End If


                Catch ex As Exception
                    ' Any failure is logged and the total row keeps whatever text it already had.
                    LogError.Write(ex, "GridEX1_FormattingRow")
                End Try
            Else

            End If
        End If
    End Sub

#End Region

End Class
