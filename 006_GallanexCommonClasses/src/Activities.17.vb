' Shared helpers for the Activities class that find ACT! activity field descriptors from loosely
' formatted names, read one activity field as display text, locate a contact, and add default
' activity columns to a Janus GridEX. The descriptor lookups form a chain:
' GetActivityFieldDescriptorByANY tries display-name matches, data-member matches, the alias table
' in GetActivityFieldDescriptorLocalized and several prefix rewrites in turn, and that alias table
' can call back into the chain. GetTableValue works separately, asking the framework for the
' descriptor by field name and formatting the value by its field type. The methods keep no state
' of their own between calls.
#Region " Imports "

Imports Act.UI

Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.Framework.Contacts
Imports Act.Framework.Database
Imports Act.Framework.MutableEntities

Imports Act.Shared.Collections

Imports Gallanex.Common.Classes.ExceptionCustom
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.GridEx.GridExFunctions

Imports System.ComponentModel
Imports Act.Framework.ComponentModel

Imports Gallanex.Common.Data
#End Region

Partial Public Class Activities

#Region " Shared Members  "

#Region " GetActivityFieldValue "

    ''' <summary>
    ''' Looks up the descriptor for FieldName, reads that field from CurrentActivity and formats it
    ''' by the descriptor's ACT field type. Null, zero, MinValue dates and values that fail to
    ''' convert become sEmptyReturnStringValue, and the result then goes through
    ''' RTF.ConvertMEMOtoASC before it is returned.
    ''' </summary>
    Public Shared Function GetTableValue(ByVal HostFramework As ActFramework, _
                                         ByVal FieldName As String, _
                                         ByVal CurrentActivity As Activity, _
                                         ByVal sEmptyReturnStringValue As String) As String
        Try


            'Set method return value to the empty string value
            Dim ReturnString As String = String.Empty

            Dim FieldDescriptor As ActivityFieldDescriptor
            ' A lookup that throws and one that returns Nothing both end as ACTFieldNotFound, so
            ' callers deal with a single exception type for a bad field name.
            Try
                FieldDescriptor = HostFramework.Activities.GetFieldDescriptor(FieldName)
            Catch ex As Exception
                Throw New ACTFieldNotFound("ACT field was not found: ", FieldName, "TBL_Activity")
            End Try

            'Check if FieldDescriptor does not exist
            'IF said condition is TRUE, throw the ACTFieldNotFound exception
            If FieldDescriptor Is Nothing Then
                Throw New ACTFieldNotFound("ACT field was not found: ", _
                                           FieldName, "TBL_Activity")

            Else
                'Initialize all necessary variables to typical 'Empty' values
                Dim ReturnedStringValue As String = Nothing
                ' ReturnString stays String.Empty unless a case assigns it, so any case that
                ' assigns nothing or whose conversion throws gets the caller's empty value at the
                ' end.
                Dim ReturnedDateTimeValue As DateTime = DateTime.MinValue
                Dim ReturnedIntegerValue As Integer = 0
                Dim ReturnedBooleanValue As Boolean = False

                'Select the propert action based on the ACT! field datatype 
                Select Case FieldDescriptor.ACTFieldType
                    ' As in the other date cases, a value that CDate cannot convert yields
                    ' sEmptyReturnStringValue.
                    Case FieldDataType.BIGDATETIME
                        Try
                            ' A DateTime.MinValue result, which is also what CDate gives for
                            ' Nothing, counts as no date. ToLongDateString drops the time of day
                            ' and follows the current culture's long date pattern.
                            ReturnedDateTimeValue = CDate(FieldDescriptor.GetValue(CurrentActivity))
                            'compare against minvalue
                            If ReturnedDateTimeValue = DateTime.MinValue Then
                                ReturnString = ""
                            Else
                                ReturnString = ReturnedDateTimeValue.ToLongDateString
                            End If

                        Catch
                        End Try

                    Case FieldDataType.DATE
                        Try
                            ' Handled like BIGDATETIME, so any time part stored in a date-only
                            ' field is not shown.
                            ReturnedDateTimeValue = CDate(FieldDescriptor.GetValue(CurrentActivity))
                            If ReturnedDateTimeValue = DateTime.MinValue Then
                                ReturnString = ""
                            Else
                                ReturnString = ReturnedDateTimeValue.ToLongDateString
                            End If
                        Catch
                        End Try

                    Case FieldDataType.BIGDATETIMEUTC
                        Try
                            ReturnedDateTimeValue = CDate(FieldDescriptor.GetValue(CurrentActivity))
                            If ReturnedDateTimeValue = DateTime.MinValue Then
                                ReturnString = ""
                            Else
                                ' ToUniversalTime shifts the value from local time to UTC,
                                ' treating an Unspecified kind as local. The DateTime is then
                                ' turned into text implicitly, using the current culture's short
                                ' date pattern plus the long time, with the time left out when it
                                ' is exactly midnight.
                                ReturnString = ReturnedDateTimeValue.ToUniversalTime
                            End If
                        Catch
                        End Try

                    Case FieldDataType.TIME
                        Try
                            ReturnedDateTimeValue = CDate(FieldDescriptor.GetValue(CurrentActivity))
                            If ReturnedDateTimeValue = DateTime.MinValue Then
                                ReturnString = ""
                            Else
                                ' Only the time of day is shown, in the current culture's long
                                ' time pattern.
                                ReturnString = ReturnedDateTimeValue.ToLongTimeString
                            End If
                        Catch
                        End Try

                    ' Numeric case labels are compared with ACTFieldType as numbers, and Select
                    ' Case takes the first label that matches, so an enum member with one of these
                    ' values is caught here and not by a later named case.
                    Case 1 To 4
                        Try
                            ReturnedStringValue = CStr(FieldDescriptor.GetValue(CurrentActivity))
                            ' In Visual Basic a string compared with = Nothing is also equal to an
                            ' empty string, so both null and empty values leave ReturnString at
                            ' String.Empty and the caller's empty value is used.
                            If ReturnedStringValue = Nothing Then
                                ReturnedStringValue = ""
                            Else
                                ReturnString = ReturnedStringValue
                            End If
                        Catch
                        End Try

                    Case FieldDataType.MEMO
                        Try
                            ReturnedStringValue = CStr(FieldDescriptor.GetValue(CurrentActivity))
                            If ReturnedStringValue = Nothing Then
                                ReturnString = ""
                            Else
                                ReturnString = ReturnedStringValue
                            End If
                        Catch
                        End Try

                    Case 5
                        Try
                            ReturnedStringValue = CStr(FieldDescriptor.GetValue(CurrentActivity))
                            If ReturnedStringValue = Nothing Then
                                ReturnString = ""
                            Else
                                ReturnString = ReturnedStringValue
                            End If
                        Catch
                        End Try

                    Case FieldDataType.LONGINTEGER
                        Try
                            ' CInt rounds a fraction to the nearest integer with ties to even (2.5
                            ' gives 2) and throws OverflowException outside the Int32 range. That
                            ' throw is swallowed, so such a value shows as
                            ' sEmptyReturnStringValue, just like a stored 0.
                            ReturnedIntegerValue = CInt(FieldDescriptor.GetValue(CurrentActivity))

                            If ReturnedIntegerValue = 0 Then
                                ReturnString = ""
                            Else
                                ReturnString = ReturnedIntegerValue.ToString
                            End If
                        Catch
                        End Try

                    Case FieldDataType.CURRENCY
                        Try
                            Dim ReturnedDecimalValue As Decimal = CDec(FieldDescriptor.GetValue(CurrentActivity))

                            If ReturnedDecimalValue = 0 Then
                                ReturnString = ""
                            Else
                                ' The "c" format uses the current culture's currency symbol,
                                ' grouping and decimals; in en-US, 1234.5 gives "$1,234.50".
                                ReturnString = ReturnedDecimalValue.ToString("c")
                            End If
                        Catch
                        End Try

                    Case 9 'decimal
                        Try
                            ' CDec throws for text that is not numeric; the throw is swallowed and
                            ' the caller's empty value is used.
                            Dim ReturnedDecimalValue As Decimal = CDec(FieldDescriptor.GetValue(CurrentActivity))

                            If ReturnedDecimalValue = 0 Then
                                ReturnString = ""
                            Else
                                ' The default format gives plain digits with a leading minus sign,
                                ' so -42.5 gives "-42.5".
                                ReturnString = ReturnedDecimalValue.ToString()
                            End If
                        Catch
                        End Try
                    Case 7 'ulong
                        Try
                            ' Converting through Decimal avoids the Int32 overflow that CInt would
                            ' hit for large whole values; zero again falls back to the caller's
                            ' empty value.
                            Dim ReturnedDecimalValue As Decimal = CDec(FieldDescriptor.GetValue(CurrentActivity))

                            If ReturnedDecimalValue = 0 Then
                                ReturnString = ""
                            Else
                                ReturnString = ReturnedDecimalValue.ToString()
                            End If
                        Catch
                        End Try

                    Case FieldDataType.TIMESPAN

                    Case FieldDataType.MULTILINE
                        Try
                            ReturnedStringValue = CStr(FieldDescriptor.GetValue(CurrentActivity))
                            If ReturnedStringValue = Nothing Then
                                ReturnString = ""
                            Else
                                ReturnString = ReturnedStringValue
                            End If
                        Catch
                        End Try

                    Case FieldDataType.KEYWORDS
                        Try
                            ReturnedStringValue = CStr(FieldDescriptor.GetValue(CurrentActivity))
                            If ReturnedStringValue = Nothing Then
                                ReturnString = ""
                            Else
                                ReturnString = ReturnedStringValue
                            End If
                        Catch
                        End Try

                    Case FieldDataType.BOOLEAN
                        Try
                            ' CBool(Nothing) is False, so a missing value shows "False" rather
                            ' than the caller's empty value. True gives "True" from ToString, and
                            ' only a throwing CBool leads to the fallback.
                            ReturnedBooleanValue = CBool(FieldDescriptor.GetValue(CurrentActivity))

                            If Not ReturnedBooleanValue Then
                                ReturnString = "False"
                            Else
                                ReturnString = ReturnedBooleanValue.ToString
                            End If

                        Catch
                        End Try

                    Case Else
                        Try
                        Catch ex As Exception
                        End Try

                End Select

                ' String.Empty here covers every outcome above that produced no text: MinValue
                ' dates, zero numbers, null or empty strings and swallowed conversion errors.
                If ReturnString = String.Empty Then ReturnString = sEmptyReturnStringValue
                ' Every result passes through RTF.ConvertMEMOtoASC, including the caller's
                ' empty value and the plain date and number strings. A new RichTextBox is
                ' created on each call and disposed after it.
                Using rtfBox As New RichTextBox
                    ReturnString = RTF.ConvertMEMOtoASC(ReturnString, rtfBox)
                End Using

                Return ReturnString
            End If
        Catch ex As Exception
            ' Every failure in the body ends up here, including the ACTFieldNotFound thrown at
            ' 49 and 55 and any error from the RTF conversion. Callers therefore see "field not
            ' found" for any error, never the underlying exception.
            Throw New ACTFieldNotFound("ACT field was not found: ", FieldName, "TBL_Activity")
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Upper-cases Datamember and removes every "ACTIVITY " occurrence before the lookup, so
    ''' "Activity Regarding" is looked up as "REGARDING". Lookup errors are logged and give Nothing,
    ''' so callers must check the result instead of catching an exception.
    ''' </summary>
    Public Shared Function GetActivityMutableFieldDescriptor(ByVal Datamember As String, _
                                                             ByVal HostFramework As ActFramework) As ActivityFieldDescriptor
        'Initialize the FieldDescriptor to be returned
        Dim FieldDescriptor As ActivityFieldDescriptor = Nothing

        Try
            'Check if Datamember does NOT equal the "__" string
            If Datamember <> "__" Then

                'The "__" string is an acceptable default state for the Datamember
                'It is important to prevent this Exception from bubbling up
                'In some case "__" denotes the absence of a Datamember
                'It signifies that no FieldValue can be retrieved in the absence of said Datamember

                'Expclitly grab the Datamember's FieldDescriptor
                FieldDescriptor = HostFramework.Activities.GetFieldDescriptor( _
                Datamember.ToUpper.Replace("ACTIVITY ", ""))

            End If

        Catch ex As Exception
            ' The raw Datamember, before upper-casing, is logged to show what the caller passed.
            LogError.Write(ex, "GetActivityMutableFieldDescriptor = " & Datamember)
        End Try

        'Return FieldDescriptor to calling code regardless of error encountered or not
        Return FieldDescriptor
    End Function

#Region " GetActivityFieldDescriptorBy* Methods "

    ''' <summary>
    ''' Tries each lookup strategy in a fixed order and returns the first descriptor found, or
    ''' Nothing when all fail. Earlier steps take priority, so a name that matches both a display
    ''' name and a data member resolves by display name.
    ''' </summary>
    Public Shared Function GetActivityFieldDescriptorByANY(ByVal HostFramework As ActFramework, ByVal Datamember As String) As ActivityFieldDescriptor
        Try
            Dim rvFD As ActivityFieldDescriptor

            rvFD = GetActivityFieldDescriptorByDisplayName(HostFramework, Datamember)
            If rvFD Is Nothing Then rvFD = GetActivityFieldDescriptorByDataMember(HostFramework, Datamember)
            If rvFD Is Nothing Then rvFD = GetActivityFieldDescriptorLocalized(HostFramework, Datamember)
            ' String.Replace is case-sensitive, so these rewrites only act on an upper-case
            ' "ACTIVITY " prefix. A mixed-case "Activity Regarding" passes through them unchanged
            ' and is handled by the upper-casing in GetActivityFieldDescriptorLocalized.
            If rvFD Is Nothing Then rvFD = GetActivityFieldDescriptorByDataMember(HostFramework, Datamember.Replace("ACTIVITY ", ""))
            ' Order matters here. "TBL_ACTIVITY X" becomes "TBL_X" in the step above, because
            ' "ACTIVITY " also occurs inside "TBL_ACTIVITY ". This step removes the whole prefix
            ' and tries "X".
            If rvFD Is Nothing Then rvFD = GetActivityFieldDescriptorByDataMember(HostFramework, Datamember.Replace("TBL_ACTIVITY ", ""))
            ' These two turn the prefix into a boolean-style name: "ACTIVITY CLEARED" becomes
            ' "ISCLEARED", then "IS_CLEARED".
            If rvFD Is Nothing Then rvFD = GetActivityFieldDescriptorByDataMember(HostFramework, Datamember.Replace("ACTIVITY ", "IS"))
            If rvFD Is Nothing Then rvFD = GetActivityFieldDescriptorByDataMember(HostFramework, Datamember.Replace("ACTIVITY ", "IS_"))
            If rvFD Is Nothing Then rvFD = GetActivityFieldDescriptorByDisplayName(HostFramework, Datamember.Replace("ACTIVITY ", ""))

            If rvFD Is Nothing Then
                ' This is an exact, case-sensitive match: only the literal "ACTIVITY Date" gets a
                ' new descriptor built from ActivityField.StartAt.
                If Datamember = "ACTIVITY Date" Then
                    rvFD = New ActivityFieldDescriptor(ActivityField.StartAt)
                End If
            End If

            Return rvFD

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Maps a fixed set of "ACTIVITY ..." names to display names for the ByDisplayName search. Any
    ''' other name has its "ACTIVITY " prefix removed and is matched as a data member. Input is
    ''' upper-cased first, so the labels match whatever case the caller used.
    ''' </summary>
    Public Shared Function GetActivityFieldDescriptorLocalized(ByVal HostFramework As ActFramework, ByVal Datamember As String) As ActivityFieldDescriptor
        Try
            Datamember = Datamember.ToUpper
            Select Case Datamember
                Case "ACTIVITY CREATE_DATE" : Return GetActivityFieldDescriptorByDisplayName(HostFramework, "Create Date")
                Case "ACTIVITY IS_CLEARED" : Return GetActivityFieldDescriptorByDisplayName(HostFramework, "Cleared")
                Case "ACTIVITY EDIT_DATE" : Return GetActivityFieldDescriptorByDisplayName(HostFramework, "EDIT DATE")
                Case "ACTIVITY END_DATE_TIME" : Return GetActivityFieldDescriptorByDisplayName(HostFramework, "Occur End Time")
                Case "ACTIVITY START_DATE_TIME" : Return GetActivityFieldDescriptorByDisplayName(HostFramework, "Date")
                Case "ACTIVITY IS_PRIVATE" : Return GetActivityFieldDescriptorByDisplayName(HostFramework, "Private")
                Case "ACTIVITY ORGANIZER", "ORGANIZER" : Return GetActivityFieldDescriptorByDisplayName(HostFramework, "Scheduled For")
                Case "ACTIVITY RECORD_CREATOR" : Return GetActivityFieldDescriptorByDisplayName(HostFramework, "Scheduled By")
                Case "ACTIVITY ACTIVITY_TYPE" : Return GetActivityFieldDescriptorByDisplayName(HostFramework, "Type")
                Case "ACTIVITY ALARMED" : Return GetActivityFieldDescriptorByDisplayName(HostFramework, "IS ALARMED")
                ' This re-enters GetActivityFieldDescriptorByANY, which calls back into this
                ' method with "DurationValue". That upper-cases to "DURATIONVALUE", matches no
                ' label and goes to Case Else, so the recursion ends after one round. A label that
                ' mapped back to itself would recurse without end.
                Case "ACTIVITY DURATIONVALUE" : Return GetActivityFieldDescriptorByANY(HostFramework, "DurationValue")
                Case Else
                    Return GetActivityFieldDescriptorByDataMember(HostFramework, Datamember.Replace("ACTIVITY ", ""))
            End Select
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Runs a linear, case-insensitive scan of all activity field descriptors and returns the first
    ''' whose DisplayName matches. If two descriptors share a display name, the one earlier in
    ''' GetFieldDescriptors wins. Descriptors with no display name are skipped, and Nothing means no
    ''' match.
    ''' </summary>
    Public Shared Function GetActivityFieldDescriptorByDisplayName(ByVal HostFramework As ActFramework, ByVal sDisplayName As String) As ActivityFieldDescriptor
        Try
            For Each FD As ActivityFieldDescriptor In HostFramework.Activities.GetFieldDescriptors
                If FD.DisplayName Is Nothing Then Continue For
                If sDisplayName.ToUpper = FD.DisplayName.ToUpper Then Return FD
            Next

        Catch ex As Exception
            Throw ex
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Works like the ByDisplayName scan but compares FD.Name. ToUpper is called on sDatamember for
    ''' each named descriptor, so it must not be Nothing.
    ''' </summary>
    Public Shared Function GetActivityFieldDescriptorByDataMember(ByVal HostFramework As ActFramework, ByVal sDatamember As String) As ActivityFieldDescriptor
        Try
            For Each FD As ActivityFieldDescriptor In HostFramework.Activities.GetFieldDescriptors
                If FD.Name Is Nothing Then Continue For
                If sDatamember.ToUpper = FD.Name.ToUpper Then Return FD
            Next

        Catch ex As Exception
            Throw ex
        End Try
        Return Nothing
    End Function

#End Region

#End Region

#Region " Public Methods  "
    ''' <summary>
    ''' Returns the first contact in cAppointmentContactList whose ID, as text, equals
    ''' CurrentIDString. Only when none matches does it fall back to GetCurrentContact, passing
    ''' HostApplication, HostFramework and the ID string on.
    ''' </summary>
    Public Shared Function GetContactFromActivitesContactList(ByRef HostApplication As Act.UI.ActApplication, _
                            ByVal HostFramework As ActFramework, _
                            ByVal CurrentIDString As String, _
                            ByVal cAppointmentContactList As Act.Framework.Contacts.ContactList) As Contact
        Try
            For Each m As Contact In cAppointmentContactList
                ' The ID is compared in its ToString form, so CurrentIDString must use that exact
                ' format; the same ID written differently goes to the fallback.
                If CurrentIDString = m.ID.ToString Then
                    Return m
                End If
            Next

            Dim currentContact As Contact = GetCurrentContact(HostApplication, HostFramework, CurrentIDString, False)
            Return currentContact
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Creates eleven default activity columns through GridExColumnCreate. When lVisible is True,
    ''' each column gets a fixed width, and some also get an alignment or link type. Each column is
    ''' looked up again by the key "ACTIVITY " plus its field name, and its layout is skipped if
    ''' that key is not found.
    ''' </summary>
    Public Shared Sub AddColumnsForDefaultLayout(ByVal HostFramework As ActFramework, ByVal GridEx As Janus.Windows.GridEX.GridEX, ByVal lVisible As Boolean)
        Try

            GridExColumnCreate(GridEx, FieldDataType.Boolean, "ACTIVITY", "IsCleared", "IsCleared", "Cleared", lVisible)
            ' When lVisible is False the columns are still created but keep whatever width
            ' GridExColumnCreate gave them.
            If GridEx.RootTable.Columns("ACTIVITY IsCleared") IsNot Nothing And lVisible = True Then GridEx.RootTable.Columns("ACTIVITY IsCleared").Width = 55

            GridExColumnCreate(GridEx, FieldDataType.STRING, "ACTIVITY", "TypeName", "TypeName", "Type", lVisible)
            If GridEx.RootTable.Columns("ACTIVITY TypeName") IsNot Nothing And lVisible = True Then GridEx.RootTable.Columns("ACTIVITY TypeName").Width = 90

            GridExColumnCreate(GridEx, FieldDataType.DATE, "ACTIVITY", "Date", "Date", "Date", lVisible)
            If GridEx.RootTable.Columns("ACTIVITY Date") IsNot Nothing And lVisible = True Then GridEx.RootTable.Columns("ACTIVITY Date").Width = 80

            GridExColumnCreate(GridEx, FieldDataType.TIME, "ACTIVITY", "Time", "Time", "Time", lVisible)
            If GridEx.RootTable.Columns("ACTIVITY Time") IsNot Nothing And lVisible = True Then
                GridEx.RootTable.Columns("ACTIVITY Time").Width = 80
                ' Far alignment puts the time text against the right edge in a left-to-right
                ' layout, so times line up in the column.
                GridEx.RootTable.Columns("ACTIVITY Time").TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
            End If


            GridExColumnCreate(GridEx, FieldDataType.STRING, "ACTIVITY", "PriorityName", "PriorityName", "Priority", lVisible)
            If GridEx.RootTable.Columns("ACTIVITY PriorityName") IsNot Nothing And lVisible = True Then
                GridEx.RootTable.Columns("ACTIVITY PriorityName").Width = 80
                GridEx.RootTable.Columns("ACTIVITY PriorityName").TextAlignment = Janus.Windows.GridEX.TextAlignment.Center
            End If

            GridExColumnCreate(GridEx, FieldDataType.STRING, "ACTIVITY", "ScheduledWith", "ScheduledWith", "ScheduledWith", lVisible)
            If GridEx.RootTable.Columns("ACTIVITY ScheduledWith") IsNot Nothing And lVisible = True Then
                GridEx.RootTable.Columns("ACTIVITY ScheduledWith").Width = 150
                ' ColumnType.Link shows the cell text as a link instead of plain text.
                GridEx.RootTable.Columns("ACTIVITY ScheduledWith").ColumnType = Janus.Windows.GridEX.ColumnType.Link
            End If

            GridExColumnCreate(GridEx, FieldDataType.STRING, "ACTIVITY", "Regarding", "Regarding", "Regarding", lVisible)
            If GridEx.RootTable.Columns("ACTIVITY Regarding") IsNot Nothing And lVisible = True Then GridEx.RootTable.Columns("ACTIVITY Regarding").Width = 315

            GridExColumnCreate(GridEx, FieldDataType.STRING, "ACTIVITY", "Location", "Location", "Location", lVisible)
            If GridEx.RootTable.Columns("ACTIVITY Location") IsNot Nothing And lVisible = True Then GridEx.RootTable.Columns("ACTIVITY Location").Width = 125

            GridExColumnCreate(GridEx, FieldDataType.STRING, "ACTIVITY", "Details", "Details", "Details", lVisible)
            If GridEx.RootTable.Columns("ACTIVITY Details") IsNot Nothing And lVisible = True Then GridEx.RootTable.Columns("ACTIVITY Details").Width = 125

            GridExColumnCreate(GridEx, FieldDataType.STRING, "ACTIVITY", "Duration", "Duration", "Duration", lVisible)
            If GridEx.RootTable.Columns("ACTIVITY Duration") IsNot Nothing And lVisible = True Then GridEx.RootTable.Columns("ACTIVITY Duration").Width = 125

            GridExColumnCreate(GridEx, FieldDataType.STRING, "ACTIVITY", "AssociatedWith", "AssociatedWith", "AssociatedWith", lVisible)
            If GridEx.RootTable.Columns("ACTIVITY AssociatedWith") IsNot Nothing And lVisible = True Then GridEx.RootTable.Columns("ACTIVITY AssociatedWith").Width = 150

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region

End Class
