' Builds SQL text for filtering and sorting this view: a WHERE condition that limits a date field
' to the range chosen in the date-range grid, and ORDER BY clauses that copy the host
' application's current sort on opportunity, group, company and contact lists. The date condition
' reads which field to filter from a per-entity preference, formats both ends of the range by a
' global culture preference, and then picks a column expression by host table type. Empty
' preferences are written back with defaults, so the first call also seeds them. Every function
' here catches its exceptions, logs them and returns an empty string, which the caller gets as "no
' clause".
Imports Janus.Windows.UI.CommandBars
Imports Act.Shared.Collections
Imports Act.Framework.Communications
Imports Act.Shared
Imports Act.Framework.ComponentModel
Imports Act.Framework.MutableEntities
Imports Act.Framework.MutableEntities.Views
Imports Act.Framework.Layouts
Imports Act.Framework.Custom
Imports Act.Framework.CustomEntities

Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

#Region "Form Variables"
#Region "Properities"

#Region "Customized Entities - Simplified"
#End Region

#Region "ACT SDK Related"
#End Region

#End Region
#End Region

#Region "Default Controls"

#End Region

#Region "Returning where SQL statements - Backend"
    ''' <summary>
    ''' Returns a parenthesized "column BETWEEN 'from' AND 'to'" condition. It returns empty in
    ''' zoomgoogle mode, in Gantt mode while the dates panel is closed, when no date-grid row is
    ''' selected, when the "All Dates" row is chosen for most table types, and on any error. It also
    ''' returns empty when the data mode is neither ACTOLEDB1 nor ACTSDK, because no branch then
    ''' assigns WhereString.
    ''' </summary>
    Friend Function GetDateWhereStringFromUI() As String
        Try
            Dim WhereString As String = String.Empty
            ' In zoomgoogle mode date filtering is skipped entirely, whatever the grid shows.
            If EntityViewMode = Utilities.GallanexEnumorators.EntityViewMode.zoomgoogle Then
                Return (String.Empty)
            End If
            ' Gantt mode only filters while the dates panel is open; the two mode checks are kept
            ' separate.
            If EntityViewMode = Utilities.GallanexEnumorators.EntityViewMode.Gantt Then 'Keep both independent (or could of merged it here)
                If uiPanelDates.Closed = True Then
                    Return (String.Empty)
                End If
            End If

            ' With nothing selected in the date grid, control falls through to the empty return at
            ' the end.
            If GridEX_DateRange.SelectedItems.Count <> 0 Then
                ' The preference key is scoped per entity; for example, EntityName "Contact" reads
                ' "Contact.Filter.CurrentDateField".
                Dim CurrentDateField As String = PreferencesEntity.GetValue(EntityName & ".Filter.CurrentDateField")

                ' An unset field defaults to CREATEDATE and is persisted, so later calls and other
                ' readers of the preference see the same field.
                If CurrentDateField = String.Empty Then
                    CurrentDateField = "CREATEDATE"
                    PreferencesEntity.SetValue(EntityName & ".Filter.CurrentDateField", "CREATEDATE")
                End If

                ' GetDateFromUI(1) is the start and GetDateFromUI(2) is the end. These default
                ' strings use the current thread culture, and they stand if the culture block
                ' below fails part way.
                Dim DateFromString As String = GetDateFromUI(1).ToString
                Dim DateToString As String = GetDateFromUI(2).ToString

                ' Culture errors are only logged here, not rethrown, so the query is still built
                ' with whatever strings were already set.
                Try
                    ' Both globalization preferences are seeded on first use, so the switch below
                    ' always has a value to test.
                    If Preferences.GetValue("Globalization.CultureInfo") = String.Empty Then
                        Preferences.SetValue("Globalization.CultureInfo", "en-US") 'auto set the default
                    End If

                    If Preferences.GetValue("Globalization.CultureInfo.Switch") = String.Empty Then
                        Preferences.SetValue("Globalization.CultureInfo.Switch", "0") 'auto set the default
                    End If
                    Dim CultureInfoSwitch As String = Preferences.GetValue("Globalization.CultureInfo.Switch")
                    ' "0" uses the current culture, "1" uses a fixed en-US pattern, and "2" uses
                    ' the culture of the connected database. Any other value uses the culture name
                    ' stored in Globalization.CultureInfo; for example, a switch of "3" with
                    ' "de-DE" stored formats both dates with the German general date-time pattern.
                    Select Case CultureInfoSwitch
                        Case "0"
                            DateFromString = GetDateFromUI(1).ToString
                            DateToString = GetDateFromUI(2).ToString
                        Case "1"
                            DateFromString = GetDateFromUI(1).ToString(New Globalization.CultureInfo("en-US").DateTimeFormat)
                            DateToString = GetDateFromUI(2).ToString(New Globalization.CultureInfo("en-US").DateTimeFormat)
                        Case "2"
                            DateFromString = GetDateFromUI(1).ToString(HostFramework.ActDatabase.Culture.DateTimeFormat)
                            DateToString = GetDateFromUI(2).ToString(HostFramework.ActDatabase.Culture.DateTimeFormat)
                        Case Else
                            Dim cultureinfoactual As String = "en-US"
                            cultureinfoactual = Preferences.GetValue("Globalization.CultureInfo")
                            Dim ci As New System.Globalization.CultureInfo("en-US")
                            ' An unknown culture name throws here. The inner Catch logs it, and
                            ' both strings keep the values set before the Select.
                            ci = New System.Globalization.CultureInfo(cultureinfoactual)
                            DateFromString = GetDateFromUI(1).ToString(ci.DateTimeFormat)
                            DateToString = GetDateFromUI(2).ToString(ci.DateTimeFormat)
                    End Select
                Catch ex As Exception
                    Utilities.LogError.Write(ex, "Globalization.CultureInfo")
                End Try

                ' Each table type resolves CurrentDateField to that entity's field descriptor and
                ' quotes it with a table-prefixed name. An ACTOLEDB1 data mode throws in every
                ' branch, and the outer Catch turns that into an empty result.
                Select Case HostTableName
                    Case Classes.ACTData.ACTTableName.ACTHISTORY
                        ' If this lookup yields Nothing, the HDesc.DisplayName access below
                        ' throws, and the outer handler returns empty.
                        Dim HDesc As Act.Framework.Histories.HistoryFieldDescriptor = Classes.Histories.GetHistoryFieldDescriptorByANY(CurrentDateField, HostFramework)
                        Dim ProperName As String = String.Empty
                        Select Case EntityDataMode
                            Case Utilities.GallanexEnumorators.EntityDataMode.ACTOLEDB1
                                Throw New Exception("GetDateWhereStringFromUI: ACTOLEDB1 -Not supported at this time.")

                            Case Utilities.GallanexEnumorators.EntityDataMode.ACTSDK
                                ProperName = EntityName
                                If GridEX_DateRange.SelectedItems(0).GetRow.DataRow.key.ToString.ToUpper = "All Dates".ToUpper Then
                                    WhereString = String.Empty
                                Else
                                    ' History fields are referenced by DisplayName with a "HISTORY
                                    ' " prefix, not by alias or column name.
                                    WhereString = "(" & ConvertDataMemberForOLEDB2("HISTORY " & HDesc.DisplayName, HDesc, False) & " BETWEEN '" & DateFromString & "' AND '" & DateToString & "' )"
                                End If

                        End Select

                    Case Classes.ACTData.ACTTableName.ACTNOTE
                        Dim NDesc As Act.Framework.Notes.NoteFieldDescriptor = Classes.Notes.GetNoteFieldDescriptorByANY(CurrentDateField, HostFramework)
                        Dim ProperName As String = String.Empty
                        Select Case EntityDataMode
                            Case Utilities.GallanexEnumorators.EntityDataMode.ACTOLEDB1
                                Throw New Exception("GetDateWhereStringFromUI: ACTOLEDB1 -Not supported at this time.")

                            Case Utilities.GallanexEnumorators.EntityDataMode.ACTSDK
                                ProperName = EntityName
                                If GridEX_DateRange.SelectedItems(0).GetRow.DataRow.key.ToString.ToUpper = "All Dates".ToUpper Then
                                    WhereString = String.Empty
                                Else
                                    ' Notes follow the history pattern: DisplayName with a "NOTE "
                                    ' prefix.
                                    WhereString = "(" & ConvertDataMemberForOLEDB2("NOTE " & NDesc.DisplayName, NDesc, False) & " BETWEEN '" & DateFromString & "' AND '" & DateToString & "' )"
                                End If

                        End Select

                    Case Classes.ACTData.ACTTableName.ACTCONTACT
                        Dim CDesc As Act.Framework.Contacts.ContactFieldDescriptor = Classes.Contacts.GetContactFieldDescriptorByANY(CurrentDateField, HostFramework)
                        Dim ProperName As String = String.Empty
                        Select Case EntityDataMode
                            Case Utilities.GallanexEnumorators.EntityDataMode.ACTOLEDB1
                                Throw New Exception("GetDateWhereStringFromUI: ACTOLEDB1 -Not supported at this time.")

                            Case Utilities.GallanexEnumorators.EntityDataMode.ACTSDK
                                ProperName = EntityName
                                If GridEX_DateRange.SelectedItems(0).GetRow.DataRow.key.ToString.ToUpper = "All Dates".ToUpper Then
                                    WhereString = String.Empty
                                ElseIf CDesc.Alias Is Nothing = False Then
                                    WhereString = "(" & ConvertDataMemberForOLEDB2("CONTACT " & CDesc.Alias, CDesc, False) & " BETWEEN '" & DateFromString & "' AND '" & DateToString & "' )"
                                Else
                                    WhereString = "(" & ConvertDataMemberForOLEDB2("CONTACT " & CDesc.ColumnName, CDesc, False) & " BETWEEN '" & DateFromString & "' AND '" & DateToString & "' )"
                                End If

                        End Select

                    Case Classes.ACTData.ACTTableName.ACTCONTACTASSOCIATE
                        ' Contact associations always use the fixed CONTACT_CONTACT.CREATE_DATE
                        ' column. They ignore the date-field preference, the data mode and the
                        ' selected grid key.
                        WhereString = "( [CONTACT_CONTACT].[CREATE_DATE] BETWEEN '" & DateFromString & "' AND '" & DateToString & "' )"
                    Case Classes.ACTData.ACTTableName.ACTCOMPANY
                        ' Companies resolve and quote the field like contacts, preferring Alias,
                        ' with a "COMPANY " prefix.
                        Dim CoDesc As Act.Framework.Companies.CompanyFieldDescriptor = Classes.Companies.GetCompanyFieldDescriptorByANY(CurrentDateField, HostFramework)
                        Dim ProperName As String = String.Empty
                        Select Case EntityDataMode
                            Case Utilities.GallanexEnumorators.EntityDataMode.ACTOLEDB1
                                Throw New Exception("GetDateWhereStringFromUI: ACTOLEDB1 -Not supported at this time.")

                            Case Utilities.GallanexEnumorators.EntityDataMode.ACTSDK
                                ProperName = EntityName
                                If GridEX_DateRange.SelectedItems(0).GetRow.DataRow.key.ToString.ToUpper = "All Dates".ToUpper Then
                                    WhereString = String.Empty
                                ElseIf CoDesc.Alias Is Nothing = False Then
                                    WhereString = "(" & ConvertDataMemberForOLEDB2("COMPANY " & CoDesc.Alias, CoDesc, False) & " BETWEEN '" & DateFromString & "' AND '" & DateToString & "' )"
                                Else
                                    WhereString = "(" & ConvertDataMemberForOLEDB2("COMPANY " & CoDesc.ColumnName, CoDesc, False) & " BETWEEN '" & DateFromString & "' AND '" & DateToString & "' )"
                                End If

                        End Select

                    Case Classes.ACTData.ACTTableName.ACTGROUP
                        ' Groups follow the same alias-then-column rule with a "GROUP " prefix.
                        Dim GrDesc As Act.Framework.Groups.GroupFieldDescriptor = Classes.Groups.GetGroupFieldDescriptorByANY(CurrentDateField, HostFramework)
                        Dim ProperName As String = String.Empty
                        Select Case EntityDataMode
                            Case Utilities.GallanexEnumorators.EntityDataMode.ACTOLEDB1
                                Throw New Exception("GetDateWhereStringFromUI: ACTOLEDB1 -Not supported at this time.")

                            Case Utilities.GallanexEnumorators.EntityDataMode.ACTSDK
                                ProperName = EntityName

                                If GridEX_DateRange.SelectedItems(0).GetRow.DataRow.key.ToString.ToUpper = "All Dates".ToUpper Then
                                    WhereString = String.Empty
                                ElseIf GrDesc.Alias Is Nothing = False Then
                                    WhereString = "(" & ConvertDataMemberForOLEDB2("GROUP " & GrDesc.Alias, GrDesc, False) & " BETWEEN '" & DateFromString & "' AND '" & DateToString & "' )"
                                Else
                                    WhereString = "(" & ConvertDataMemberForOLEDB2("GROUP " & GrDesc.ColumnName, GrDesc, False) & " BETWEEN '" & DateFromString & "' AND '" & DateToString & "' )"
                                End If

                        End Select

                    Case Classes.ACTData.ACTTableName.ACTOPPORTUNITY
                        ' This lookup takes the framework first and the field second, the reverse
                        ' of the other table types.
                        Dim OpDesc As Act.Framework.Opportunities.OpportunityFieldDescriptor = Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, CurrentDateField)
                        Dim ProperName As String = String.Empty
                        Select Case EntityDataMode
                            Case Utilities.GallanexEnumorators.EntityDataMode.ACTOLEDB1
                                Throw New Exception("GetDateWhereStringFromUI: ACTOLEDB1 -Not supported at this time.")

                            Case Utilities.GallanexEnumorators.EntityDataMode.ACTSDK
                                ProperName = EntityName

                                ' The opportunity branch applies the range without checking for
                                ' the "All Dates" row. It prefers Alias over ColumnName with an
                                ' "OPPORTUNITY " prefix.
                                If OpDesc.Alias Is Nothing = False Then
                                    WhereString = "(" & ConvertDataMemberForOLEDB2("OPPORTUNITY " & OpDesc.Alias, OpDesc, False) & " BETWEEN '" & DateFromString & "' AND '" & DateToString & "' )"
                                Else
                                    WhereString = "(" & ConvertDataMemberForOLEDB2("OPPORTUNITY " & OpDesc.ColumnName, OpDesc, False) & " BETWEEN '" & DateFromString & "' AND '" & DateToString & "' )"
                                End If
                        End Select

                    Case Classes.ACTData.ACTTableName.ACTCUSTOM
                        ' Custom entities resolve the field through EntityManager. An unknown
                        ' field falls back to CREATEDATE and rewrites the preference, so the next
                        ' call uses CREATEDATE directly.
                        Dim CusDesc As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = Classes.CustomSubEntity.GetFieldDescriptorByANYString(CurrentDateField, EntityManager)
                        If CusDesc Is Nothing Then
                            CusDesc = Classes.CustomSubEntity.GetFieldDescriptorByANYString("CREATEDATE", EntityManager)
                            PreferencesEntity.SetValue(EntityName & ".Filter.CurrentDateField", "CREATEDATE")
                        End If
                        Dim ProperName As String = String.Empty
                        Select Case EntityDataMode
                            Case Utilities.GallanexEnumorators.EntityDataMode.ACTOLEDB1
                                Throw New Exception("GetDateWhereStringFromUI: ACTOLEDB1 -Not supported at this time.")

                            Case Utilities.GallanexEnumorators.EntityDataMode.ACTSDK
                                ProperName = EntityName
                                If GridEX_DateRange.SelectedItems(0).GetRow.DataRow.key.ToString.ToUpper = "All Dates".ToUpper Then
                                    WhereString = String.Empty
                                Else
                                    If CusDesc.Alias Is Nothing = False Then
                                        ' Custom entities build the column reference as
                                        ' [EntityName].[column] without
                                        ' ConvertDataMemberForOLEDB2. For example, EntityName
                                        ' "Projects" with alias "Start" gives "([Projects].[Start]
                                        ' BETWEEN 'a' AND 'b' )".
                                        WhereString = "([" & ProperName & "].[" & CusDesc.Alias & "] BETWEEN '" & DateFromString & "' AND '" & DateToString & "' )"
                                    Else
                                        WhereString = "([" & ProperName & "].[" & CusDesc.ColumnName & "] BETWEEN '" & DateFromString & "' AND '" & DateToString & "' )"
                                    End If
                                End If

                        End Select
                    Case Else
                        ' Unlisted table types throw, and the outer Catch logs this and returns
                        ' empty.
                        Throw New Exception("GetDateWhereStringFromUI Error: DatabasesType is not supported. Type=" & HostTableName.ToString)
                End Select
                Return (WhereString)

            End If

        Catch ex As Exception
            Utilities.LogError.Write(ex, "GetDateWhereStringFromUI")
        End Try
        ' This is reached when no date row is selected or when any exception was caught above.
        Return (String.Empty)

    End Function


#Region "ACT SQL Order BY"
    ''' <summary>
    ''' Mirrors the host's current opportunity list sort as an ORDER BY clause, with one
    ''' "[OPPORTUNITY name] ASC|DESC" term per criterion in collection order. For example, alias
    ''' "Stage" ascending followed by display name "Close Date" descending gives "ORDER BY
    ''' [OPPORTUNITY Stage] ASC ,  [OPPORTUNITY Close Date]  DESC "; the extra spaces do not affect
    ''' the SQL.
    ''' </summary>
    Private Function SQLOrderStringfromACTOpportunityQuery() As String
        Try
            ' A missing sort collection means no ORDER BY at all, not an error.
            If HostApplication.ApplicationState.CurrentOpportunities.SortCriteria Is Nothing Then
                Return (String.Empty)
            End If
            Dim Sortstring As String = String.Empty
            For Each Sc As SortCriteria In HostApplication.ApplicationState.CurrentOpportunities.SortCriteria
                Dim ProperName As String = String.Empty
                ' Each sort property is cast to MutableEntityFieldDescriptor, and a property of
                ' another type throws and is logged. Sorting uses Alias, else DisplayName, while
                ' the date filter falls back to ColumnName.
                If (CType(Sc.Property, MutableEntityFieldDescriptor)).Alias Is Nothing Then
                    ProperName = CType(Sc.Property, MutableEntityFieldDescriptor).DisplayName
                Else
                    ProperName = CType(Sc.Property, MutableEntityFieldDescriptor).Alias
                End If
                ' A comma is added only after the first term. Any order other than Ascending is
                ' written as DESC.
                Sortstring = Sortstring + IIf(Sortstring = String.Empty, "", ", ") + " [OPPORTUNITY " + ProperName + "] " + IIf(Sc.Order = System.ComponentModel.ListSortDirection.Ascending, "ASC ", " DESC ")
            Next
            ' An empty criteria collection leaves Sortstring empty, so no clause is returned.
            If Sortstring <> String.Empty Then
                Return "ORDER BY " & Sortstring
            Else
                Return (String.Empty)
            End If

        Catch ex As Exception
            Utilities.LogError.Write(ex, "SQLOrderStringfromACTOpportunityQuery")
        End Try
        Return (String.Empty)
    End Function

    ''' <summary>
    ''' Same construction as the opportunity version, reading the current group list's sort criteria
    ''' and casting to GroupFieldDescriptor with a "GROUP " prefix.
    ''' </summary>
    Private Function SQLOrderStringfromACTGroupQuery() As String
        Try
            If HostApplication.ApplicationState.CurrentGroupList.SortCriteria Is Nothing Then
                Return (String.Empty)
            End If
            Dim Sortstring As String = String.Empty
            For Each Sc As SortCriteria In HostApplication.ApplicationState.CurrentGroupList.SortCriteria
                Dim ProperName As String = String.Empty
                ' Alias takes precedence, and DisplayName is used when the alias is Nothing.
                If CType(Sc.Property, Act.Framework.Groups.GroupFieldDescriptor).Alias Is Nothing Then
                    ProperName = CType(Sc.Property, Act.Framework.Groups.GroupFieldDescriptor).DisplayName
                Else
                    ProperName = CType(Sc.Property, Act.Framework.Groups.GroupFieldDescriptor).Alias
                End If
                Sortstring = Sortstring + IIf(Sortstring = String.Empty, "", ", ") + " [GROUP " + ProperName + "] " + IIf(Sc.Order = System.ComponentModel.ListSortDirection.Ascending, "ASC ", " DESC ")
            Next
            If Sortstring <> String.Empty Then
                Return "ORDER BY " & Sortstring
            Else
                Return (String.Empty)
            End If

        Catch ex As Exception
            Utilities.LogError.Write(ex, "SQLOrderStringfromACTGroupQuery")
        End Try
        Return (String.Empty)
    End Function

    ''' <summary>
    ''' Same construction for the current company list, with CompanyFieldDescriptor and a "COMPANY "
    ''' prefix.
    ''' </summary>
    Private Function SQLOrderStringfromACTCompanyQuery() As String
        Try
            If HostApplication.ApplicationState.CurrentCompanyList.SortCriteria Is Nothing Then
                Return (String.Empty)
            End If
            Dim Sortstring As String = String.Empty
            For Each Sc As SortCriteria In HostApplication.ApplicationState.CurrentCompanyList.SortCriteria
                Dim ProperName As String = String.Empty
                ' A criterion whose property is not a company descriptor fails the cast, and the
                ' Catch below returns empty for the whole clause.
                If CType(Sc.Property, Act.Framework.Companies.CompanyFieldDescriptor).Alias Is Nothing Then
                    ProperName = CType(Sc.Property, Act.Framework.Companies.CompanyFieldDescriptor).DisplayName
                Else
                    ProperName = CType(Sc.Property, Act.Framework.Companies.CompanyFieldDescriptor).Alias
                End If
                Sortstring = Sortstring + IIf(Sortstring = String.Empty, "", ", ") + " [COMPANY " + ProperName + "] " + IIf(Sc.Order = System.ComponentModel.ListSortDirection.Ascending, "ASC ", " DESC ")
            Next
            If Sortstring <> String.Empty Then
                Return "ORDER BY " & Sortstring
            Else
                Return (String.Empty)
            End If

        Catch ex As Exception
            Utilities.LogError.Write(ex, "SQLOrderStringfromACTCompanyQuery")
        End Try
        Return (String.Empty)
    End Function

    ''' <summary>
    ''' Same construction for the current contact list, with ContactFieldDescriptor and a "CONTACT "
    ''' prefix.
    ''' </summary>
    Private Function SQLOrderStringfromACTContactQuery() As String
        Try
            ' Only the contact version checks for a missing host application first; the others
            ' reach their Catch and log an error in that case.
            If HostApplication Is Nothing Then
                Return (String.Empty)
            End If
            If HostApplication.ApplicationState.CurrentContactList.SortCriteria Is Nothing Then
                Return (String.Empty)
            End If
            Dim Sortstring As String = String.Empty
            For Each Sc As SortCriteria In HostApplication.ApplicationState.CurrentContactList.SortCriteria
                Dim ProperName As String = String.Empty
                If CType(Sc.Property, Act.Framework.Contacts.ContactFieldDescriptor).Alias Is Nothing Then
                    ProperName = CType(Sc.Property, Act.Framework.Contacts.ContactFieldDescriptor).DisplayName
                Else
                    ProperName = CType(Sc.Property, Act.Framework.Contacts.ContactFieldDescriptor).Alias
                End If
                ' For example, a single descending sort on a contact alias "Last Name" gives "
                ' [CONTACT Last Name]  DESC ", which is then prefixed with "ORDER BY ".
                Sortstring = Sortstring + IIf(Sortstring = String.Empty, "", ", ") + " [CONTACT " + ProperName + "] " + IIf(Sc.Order = System.ComponentModel.ListSortDirection.Ascending, "ASC ", " DESC ")
            Next
            If Sortstring <> String.Empty Then
                Return "ORDER BY " & Sortstring
            Else
                Return (String.Empty)
            End If

        Catch ex As Exception
            Utilities.LogError.Write(ex, "SQLOrderStringfromACTContactQuery")
        End Try
        ' This is reached only when an exception was caught while building the clause.
        Return (String.Empty)
    End Function

#End Region
#End Region

End Class
