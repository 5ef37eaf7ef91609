' Builds the date part of a SQL-style WHERE clause for the generic entity view from the date range
' picked in the dates pane. The date field to filter on comes from per-entity preferences. The two
' bounds come from GetDateFromUI and are formatted according to the global culture preferences.
' The host table and data mode then decide how the column is named before the bounds are wrapped
' in a BETWEEN test. Errors are logged rather than raised, so callers get either a parenthesised
' condition or an empty string meaning no date filter.
#Region "Imports"

Imports System.Globalization
Imports Act.Framework
Imports Act.Framework.MutableEntities
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.Groups
Imports Act.Framework.Activities
Imports Act.Framework.Opportunities
Imports Act.Framework.Histories
Imports Act.Framework.Notes
Imports Act.Framework.Leads
Imports Act.Framework.ComponentModel
Imports Act.Framework.CustomEntities
Imports Janus.Windows.UI.Dock
Imports Janus.Windows.GridEX
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.Data
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators

#End Region

Partial Public Class usrViewGeneric
    Inherits UserControl

#Region "Definitions"

    '---- ViewEntity for Preferences

#End Region

#Region "Properties"

    '---- ACT enums & etc

#End Region

#Region "Pane Date Functions"


    ''' <summary>
    ''' Returns "(column BETWEEN 'begin' AND 'end' )" or an empty string. The empty string comes
    ''' back when not logged on, in WorkBook mode, when the Pane-mode dates panel is closed, when no
    ''' date range row is selected, after any caught exception, and for the table-specific "All
    ''' Dates" or full-range cases below.
    ''' </summary>
    Friend Function GetDateWhereStringFromUI() As String

        '---- Description
        'This should be executed every time the user changes a date or clicks on a range of dates

        If HostFramework.IsLoggedOn = False Then Return ""

        Dim Result As String
        Dim CurrentDateFieldName As String
        Try

            Result = String.Empty

            ' WorkBook views get no date filter. In Pane mode, a closed dates panel means the
            ' range is not in use.
            If EntityViewMode = EntityViewMode.WorkBook Then Return String.Empty

            If EntityViewMode = EntityViewMode.Pane Then
                If uiPanelDates.Closed = True Then
                    Return String.Empty
                End If
            End If

            ' With nothing selected, Exit Try skips to the final Return String.Empty. The later
            ' branches read SelectedItems(0) and rely on this check having passed.
            If GridEX_DateRange.SelectedItems.Count = 0 Then
                Exit Try
            End If

            ' The date field is stored per entity under "<EntityName>.Filter.CurrentDateField". An
            ' unset value is replaced by CREATE_DATE and saved, so later calls read the same
            ' default.
            CurrentDateFieldName = PreferencesEntity.GetValue(Me.EntityName & ".Filter.CurrentDateField")

            If CurrentDateFieldName = String.Empty Then
                CurrentDateFieldName = "CREATE_DATE"
                PreferencesEntity.SetValue(Me.EntityName & ".Filter.CurrentDateField", "CREATE_DATE")
            End If

            Select Case HostTableName

                Case ACTTableName.Activities

                Case ACTTableName.Opportunities


            End Select

            Dim stbeg As String
            Dim stend As String

            ' These default-format values survive if the culture block below throws. For example,
            ' an unknown stored culture name makes the CultureInfo constructor in Case Else fail
            ' before the strings are reassigned.
            stbeg = GetDateFromUI(1).ToString
            stend = GetDateFromUI(2).ToString


            Try

                ' Both culture preferences are seeded on first use, "en-US" for the culture name
                ' and "0" for the switch, so the switch below always has a value to test.
                If Preferences.GetValue("Globalization.CultureInfo") = String.Empty Then
                    Preferences.SetValue("Globalization.CultureInfo", "en-US")
                End If


                If Preferences.GetValue("Globalization.CultureInfo.Switch") = String.Empty Then
                    Preferences.SetValue("Globalization.CultureInfo.Switch", "0")
                End If


                ' "0" keeps the current-culture format, "1" forces en-US, "2" uses the ACT
                ' database culture, and any other value uses the culture named by the
                ' Globalization.CultureInfo preference. The bounds are inserted as quoted text, so
                ' this choice decides how the literal reaches the database.
                Select Case Preferences.GetValue("Globalization.CultureInfo.Switch")
                    Case "0"
                        stbeg = GetDateFromUI(1).ToString
                        stend = GetDateFromUI(2).ToString
                    Case "1"
                        stbeg = GetDateFromUI(1).ToString(New System.Globalization.CultureInfo("en-US").DateTimeFormat)
                        stend = GetDateFromUI(2).ToString(New System.Globalization.CultureInfo("en-US").DateTimeFormat)
                    Case "2"
                        stbeg = GetDateFromUI(1).ToString(HostFramework.ActDatabase.Culture.DateTimeFormat)
                        stend = GetDateFromUI(2).ToString(HostFramework.ActDatabase.Culture.DateTimeFormat)
                    Case Else
                        Dim stCultureInfo As String = "en-US"


                        ' The stored name replaces the en-US default, and the en-US CultureInfo
                        ' created next is immediately replaced as well, so only the stored culture
                        ' formats the bounds.
                        stCultureInfo = Preferences.GetValue("Globalization.CultureInfo")

                        Dim CultureInfoDates As New CultureInfo("en-US")

                        CultureInfoDates = New CultureInfo(stCultureInfo)

                        stbeg = GetDateFromUI(1).ToString(CultureInfoDates.DateTimeFormat)
                        stend = GetDateFromUI(2).ToString(CultureInfoDates.DateTimeFormat)

                End Select


            Catch ex As Exception
                ' A culture failure is logged but not rethrown, so the filter is still built with
                ' whatever bounds were set before the failure.
                LogError.Write(ex, "Globalization.CultureInfo")
            End Try


            ' Each supported table resolves a column reference and wraps it with the quoted
            ' bounds. Within each table, ACTOLEDB1 throws, which the outer Catch logs and turns
            ' into an empty result. Any other data mode that is not listed leaves Result empty.
            Select Case HostTableName

                Case ACTTableName.Histories, ACTTableName.tHistory

                    ' The preferred date field name is resolved to a history field descriptor,
                    ' which is passed with the column name to SQL.ConvertDataMemberForOLEDB2.
                    Dim finalHistoryFieldDescriptor As HistoryFieldDescriptor = Classes.Histories.GetHistoryFieldDescriptorByANY(CurrentDateFieldName, Me.HostFramework)
                    Dim EntityViewHistoryName As String = String.Empty

                    Select Case EntityDataMode

                        Case EntityDataMode.ACTOLEDB1 'ACTOLEDB1

                            Throw New Exception("GetDateWhereStringFromUI: ACTOLEDB1 -Not supported at this time.")

                        Case EntityDataMode.MutableEntity, EntityDataMode.ACTOLEDB2 'MutableEntities

                            EntityViewHistoryName = Me.EntityName

                            ' A selected row whose key is "All Dates", compared without regard to
                            ' case, means no date filter.
                            If Me.GridEX_DateRange.SelectedItems(0).GetRow.DataRow.key.ToString.ToUpper = "All Dates".ToUpper Then
                                Result = String.Empty
                            ElseIf finalHistoryFieldDescriptor.DisplayName = "Date" Then
                                ' A history field whose display name is exactly "Date" (the
                                ' comparison is case-sensitive here) maps to START_DATE_TIME. Any
                                ' other display name follows the HISTORY prefix unchanged.
                                Result = "(" & SQL.ConvertDataMemberForOLEDB2(HostTableName, EntityName, "HISTORY START_DATE_TIME", finalHistoryFieldDescriptor, False, EntityManager) & " BETWEEN '" & stbeg & "' AND '" & stend & "' )"
                            Else
                                Result = "(" & SQL.ConvertDataMemberForOLEDB2(HostTableName, EntityName, "HISTORY " & finalHistoryFieldDescriptor.DisplayName, finalHistoryFieldDescriptor, False, EntityManager) & " BETWEEN '" & stbeg & "' AND '" & stend & "' )"
                            End If


                    End Select

                Case ACTTableName.Notes, ACTTableName.tNote

                    ' Note fields are resolved the same way, through a note field descriptor built
                    ' from the preferred field name.
                    Dim finalNoteFieldDescriptor As NoteFieldDescriptor = Classes.Notes.GetNoteFieldDescriptorByANY(CurrentDateFieldName, Me.HostFramework)
                    Dim EntityViewNoteName As String = String.Empty

                    Select Case EntityDataMode

                        Case EntityDataMode.ACTOLEDB1 'ACTOLEDB1

                            Throw New Exception("GetDateWhereStringFromUI: ACTOLEDB1 -Not supported at this time.")

                        Case EntityDataMode.MutableEntity, EntityDataMode.ACTOLEDB2 'MutableEntities

                            EntityViewNoteName = Me.EntityName

                            If Me.GridEX_DateRange.SelectedItems(0).GetRow.DataRow.key.ToString.ToUpper = "All Dates".ToUpper Then
                                Result = String.Empty
                            Else
                                ' Unlike the history branch, the match on "DATE" ignores case
                                ' here, and the note date maps to NOTE_DATE. Any other display
                                ' name follows the NOTE prefix.
                                Result = "(" & SQL.ConvertDataMemberForOLEDB2(HostTableName, EntityName, "NOTE " + IIf(finalNoteFieldDescriptor.DisplayName.ToUpper = "DATE", "NOTE_DATE", finalNoteFieldDescriptor.DisplayName), finalNoteFieldDescriptor, False, EntityManager) & " BETWEEN '" & stbeg & "' AND '" & stend & "' )"
                            End If

                    End Select

                Case ACTTableName.Contacts, ACTTableName.Contact

                    Dim finalContactFieldDescriptor As ContactFieldDescriptor = Classes.Contacts.GetContactFieldDescriptorByANY(CurrentDateFieldName, Me.HostFramework)
                    Dim EntityViewContactName As String = String.Empty

                    Select Case EntityDataMode

                        Case EntityDataMode.ACTOLEDB1 'ACTOLEDB1

                            Throw New Exception("GetDateWhereStringFromUI: ACTOLEDB1 -Not supported at this time.")

                        Case EntityDataMode.MutableEntity, EntityDataMode.ACTOLEDB2 'MutableEntities

                            EntityViewContactName = Me.EntityName

                            ' "All Dates" means no date filter, as for the other tables. Otherwise the
                            ' Alias is used when present and ColumnName otherwise.
                            If Me.GridEX_DateRange.SelectedItems(0).GetRow.DataRow.key.ToString.ToUpper = "All Dates".ToUpper Then
                                Result = String.Empty
                            ElseIf finalContactFieldDescriptor.Alias IsNot Nothing Then
                                Result = "(" & SQL.ConvertDataMemberForOLEDB2(HostTableName, EntityName, "CONTACT " & finalContactFieldDescriptor.Alias, finalContactFieldDescriptor, False, EntityManager) & " BETWEEN '" & stbeg & "' AND '" & stend & "' )"
                            Else
                                Result = "(" & SQL.ConvertDataMemberForOLEDB2(HostTableName, EntityName, "CONTACT " & finalContactFieldDescriptor.ColumnName, finalContactFieldDescriptor, False, EntityManager) & " BETWEEN '" & stbeg & "' AND '" & stend & "' )"
                            End If

                    End Select

                Case ACTTableName.LinkedContacts

                    ' Linked contacts always filter on CONTACT_CONTACT.CREATE_DATE. This ignores
                    ' the preferred date field, the data mode and the "All Dates" selection.
                    Result = "( [CONTACT_CONTACT].[CREATE_DATE] BETWEEN '" & stbeg & "' AND '" & stend & "' )"

                Case ACTTableName.Companies, ACTTableName.Company

                    Dim finalCompanyFieldDescriptor As CompanyFieldDescriptor = Classes.Companies.GetCompanyFieldDescriptorByANY(CurrentDateFieldName, Me.HostFramework)
                    Dim EntityViewCompanyName As String = String.Empty

                    Select Case EntityDataMode

                        Case EntityDataMode.ACTOLEDB1 'ACTOLEDB1

                            Throw New Exception("GetDateWhereStringFromUI: ACTOLEDB1 -Not supported at this time.")

                        Case EntityDataMode.MutableEntity, EntityDataMode.ACTOLEDB2 'MutableEntities

                            EntityViewCompanyName = Me.EntityName

                            ' As for contacts, "All Dates" clears the filter. Otherwise the
                            ' company field's Alias is used when set and its ColumnName otherwise.
                            If Me.GridEX_DateRange.SelectedItems(0).GetRow.DataRow.key.ToString.ToUpper = "All Dates".ToUpper Then
                                Result = String.Empty
                            ElseIf finalCompanyFieldDescriptor.Alias IsNot Nothing Then
                                Result = "(" & SQL.ConvertDataMemberForOLEDB2(HostTableName, EntityName, "COMPANY " & finalCompanyFieldDescriptor.Alias, finalCompanyFieldDescriptor, False, EntityManager) & " BETWEEN '" & stbeg & "' AND '" & stend & "' )"
                            Else
                                Result = "(" & SQL.ConvertDataMemberForOLEDB2(HostTableName, EntityName, "COMPANY " & finalCompanyFieldDescriptor.ColumnName, finalCompanyFieldDescriptor, False, EntityManager) & " BETWEEN '" & stbeg & "' AND '" & stend & "' )"
                            End If

                    End Select

                Case ACTTableName.Groups, ACTTableName.Group

                    Dim finalGroupFieldDescriptor As GroupFieldDescriptor = Classes.Groups.GetGroupFieldDescriptorByANY(CurrentDateFieldName, Me.HostFramework)
                    Dim EntityViewGroupName As String = String.Empty

                    Select Case EntityDataMode

                        Case EntityDataMode.ACTOLEDB1 'ACTOLEDB1

                            Throw New Exception("GetDateWhereStringFromUI: ACTOLEDB1 -Not supported at this time.")

                        Case EntityDataMode.MutableEntity, EntityDataMode.ACTOLEDB2  'MutableEntities

                            EntityViewGroupName = Me.EntityName

                            ' Groups follow the same Alias-before-ColumnName rule, with a GROUP
                            ' prefix.
                            If Me.GridEX_DateRange.SelectedItems(0).GetRow.DataRow.key.ToString.ToUpper = "All Dates".ToUpper Then
                                Result = String.Empty
                            ElseIf finalGroupFieldDescriptor.Alias IsNot Nothing Then
                                Result = "(" & SQL.ConvertDataMemberForOLEDB2(HostTableName, EntityName, "GROUP " & finalGroupFieldDescriptor.Alias, finalGroupFieldDescriptor, False, EntityManager) & " BETWEEN '" & stbeg & "' AND '" & stend & "' )"
                            Else
                                Result = "(" & SQL.ConvertDataMemberForOLEDB2(HostTableName, EntityName, "GROUP " & finalGroupFieldDescriptor.ColumnName, finalGroupFieldDescriptor, False, EntityManager) & " BETWEEN '" & stbeg & "' AND '" & stend & "' )"
                            End If

                    End Select

                Case ACTTableName.Activities

                    Select Case EntityDataMode

                        Case EntityDataMode.ACTOLEDB1 'ACTOLEDB1

                            Throw New Exception("GetDateWhereStringFromUI: ACTOLEDB1 -Not supported at this time.")

                        Case EntityDataMode.MutableEntity, EntityDataMode.ACTOLEDB2 'MutableEntities

                            ' Activities have no "All Dates" key check. Instead, the full range is
                            ' detected by comparing the formatted bounds with these exact strings,
                            ' which can only match when the chosen format renders dates in this
                            ' style. When both bounds match, no filter is applied.
                            If stbeg = "1/1/1753 12:00:00 AM" And stend = "1/1/9999 11:59:59 PM" Then
                                Result = String.Empty
                            Else

                                ' An open end is narrowed to a window around the current year. For
                                ' year Y the range becomes 1/1/(Y-20) 12:00:00 AM to 1/1/(Y+20)
                                ' 11:59:59 PM.
                                If stend = "1/1/9999 11:59:59 PM" Then
                                    stend = "1/1/" & (Now.Date.Year + 20).ToString & " 11:59:59 PM"
                                End If

                                If stbeg = "1/1/1753 12:00:00 AM" Then
                                    stbeg = "1/1/" & (Now.Date.Year - 20).ToString & " 12:00:00 AM"
                                End If

                                ' No descriptor is passed here. The column is named only by the
                                ' ACTIVITY prefix and the preferred field name.
                                Result = "(" & SQL.ConvertDataMemberForOLEDB2(HostTableName, EntityName, "ACTIVITY " & CurrentDateFieldName, Nothing, False, EntityManager) & " BETWEEN '" & stbeg & "' AND '" & stend & "' )"

                            End If

                    End Select

                Case ACTTableName.Opportunities, ACTTableName.Opportunity

                    Select Case EntityDataMode

                        Case EntityDataMode.ACTOLEDB1 'ACTOLEDB1

                            Throw New Exception("GetDateWhereStringFromUI: ACTOLEDB1 -Not supported at this time.")

                        Case EntityDataMode.MutableEntity, EntityDataMode.ACTOLEDB2 'MutableEntities

                            ' Opportunities build the BETWEEN test for every selection, including
                            ' "All Dates" and the full default range, and pass no descriptor.
                            Result = "(" & SQL.ConvertDataMemberForOLEDB2(HostTableName, EntityName, "OPPORTUNITY " & CurrentDateFieldName, Nothing, False, EntityManager) & " BETWEEN '" & stbeg & "' AND '" & stend & "' )"

                    End Select

                Case ACTTableName.CustomSubEntity

                    Dim finalCustomEntityFieldDescriptor As CustomEntityFieldDescriptor

                    ' Custom sub-entity fields are looked up through EntityManager. If the stored
                    ' name matches none, CREATE_DATE is used and written back to preferences so
                    ' the next call finds a valid field.
                    finalCustomEntityFieldDescriptor = Classes.CustomSubEntity.GetFieldDescriptorByANYString(CurrentDateFieldName, EntityManager)

                    If finalCustomEntityFieldDescriptor Is Nothing Then
                        finalCustomEntityFieldDescriptor = Classes.CustomSubEntity.GetFieldDescriptorByANYString("CREATE_DATE", EntityManager)
                        PreferencesEntity.SetValue(Me.EntityName & ".Filter.CurrentDateField", "CREATE_DATE")
                    End If

                    Dim EntityViewCustomEntitiesItemName As String = String.Empty

                    Select Case EntityDataMode

                        Case EntityDataMode.ACTOLEDB1 'ACTOLEDB1

                            Throw New Exception("GetDateWhereStringFromUI: ACTOLEDB1 -Not supported at this time.")

                        Case EntityDataMode.MutableEntity, EntityDataMode.ACTOLEDB2 'MutableEntities

                            EntityViewCustomEntitiesItemName = Me.EntityName

                            If GridEX_DateRange.SelectedItems(0).GetRow().DataRow.key.ToString.ToUpper = "All Dates".ToUpper Then
                                Result = String.Empty
                            ElseIf finalCustomEntityFieldDescriptor.Alias IsNot Nothing Then
                                ' The column is written directly as [EntityName].[Alias] or
                                ' [EntityName].[ColumnName] rather than through
                                ' SQL.ConvertDataMemberForOLEDB2.
                                Result = "([" & EntityViewCustomEntitiesItemName & "].[" & finalCustomEntityFieldDescriptor.Alias & "] BETWEEN '" & stbeg & "' AND '" & stend & "' )"
                            Else
                                Result = "([" & EntityViewCustomEntitiesItemName & "].[" & finalCustomEntityFieldDescriptor.ColumnName & "] BETWEEN '" & stbeg & "' AND '" & stend & "' )"
                            End If

                    End Select

                Case Else

                    ' Unsupported tables throw. The outer Catch logs this, and the caller receives
                    ' an empty string.
                    Throw New Exception("GetDateWhereStringFromUI Error: DatabasesType is not supported. Type=" & HostTableName.ToString)

            End Select

            ' Result can still be empty here, for an "All Dates" selection or a data mode with no
            ' branch.
            Return Result

        Catch ex As Exception

            ' Every exception raised in the method ends here, so failures show only in the log and
            ' the view runs without a date filter.
            LogError.Write(ex, "GetDateWhereStringFromUI")

        End Try

        ' Reached after Exit Try for an empty selection or after a caught exception.
        Return String.Empty

    End Function

#End Region 'Pane Date Functions

End Class
