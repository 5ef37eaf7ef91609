' Reads fields of ACT activities as display text, resolves loose column or field names to activity
' field descriptors, finds a contact for an activity, and sets up default activity columns on a
' Janus GridEX grid. GetTableValue looks up a descriptor by exact field name, converts the raw
' value according to its ACT field type, strips RTF, HTML or span markup, and falls back to a
' caller-supplied default when the result is empty. GetActivityFieldDescriptorByANY chains the
' display-name, data-member and localized lookups over several rewritten forms of the name, and
' the localized lookup can call back into it once. The grid column keys, such as "ACTIVITY Date",
' carry the same "ACTIVITY " prefix that the descriptor lookups strip or rewrite. Every member is
' Shared and keeps no state between calls.
Imports System.Collections.Generic
Imports System.Drawing
Imports System.Windows.Forms
Imports Act.Platform.Platform
Imports Act.Framework
Imports Act.Framework.ActFramework
Imports Act.Platform
Imports Act.Framework.Activities
Imports Act.Framework.Contacts
Imports Act.Framework.Database
Imports Gallanex.Common.Classes.Classify
Imports Gallanex.Common.Classes.Groups
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Utilities
Imports Janus.Windows.GridEX
Imports Act.Shared.Collections
Imports System.Text.RegularExpressions


Partial Public Class Activities


#Region "GetTableValue"
    ''' <summary>
    ''' Returns the activity field's value as display text, or sEmptyReturnStringValue when the
    ''' value counts as empty. Empty means a missing value, DateTime.MinValue, a numeric zero, an
    ''' unhandled type, or a conversion that failed. Any exception escaping the body is reported as
    ''' ACTFieldNotFound, including errors from the markup conversion below.
    ''' </summary>
    Public Shared Function GetTableValue(ByVal HostFramework As ActFramework, ByVal FieldName As String, ByVal CurrentActivity As Activity, ByVal sEmptyReturnStringValue As String) As String
        Try
            Dim sReturnValue As String = String.Empty
            Dim CurrentActivityFieldDescriptor As ActivityFieldDescriptor
            Try
                ' Only an exact field name is accepted here, unlike the fuzzy
                ' GetActivityFieldDescriptorByANY. A lookup that throws is mapped to the same
                ' ACTFieldNotFound as one that returns Nothing.
                CurrentActivityFieldDescriptor = CType(HostFramework.Activities.GetFieldDescriptor(FieldName), ActivityFieldDescriptor)
            Catch ex As Exception
                Throw New Gallanex.Common.Classes.ExceptionCustom.ACTFieldNotFound("ACT field was not found: ", FieldName, "TBL_Activity")
            End Try
            If CurrentActivityFieldDescriptor Is Nothing Then
                Throw New Gallanex.Common.Classes.ExceptionCustom.ACTFieldNotFound("ACT field was not found: ", FieldName, "TBL_Activity")
            End If
            Dim sFieldValue As String = Nothing
            Dim dateTimeValue As DateTime = DateTime.MinValue
            Dim intValue As Integer = 0
            Dim boolValue As Boolean = False

            ' Each branch wraps its conversion in its own Try, so a value that cannot be converted
            ' leaves sReturnValue empty and ends up as the default text instead of failing the
            ' call.
            Select Case CurrentActivityFieldDescriptor.ACTFieldType
                Case FieldDataType.DateTime
                    Try
                        dateTimeValue = CDate(CurrentActivityFieldDescriptor.GetValue(CurrentActivity))
                        ' DateTime.MinValue is treated as "no date", so an unset date yields the
                        ' caller's default rather than a year-1 date.
                        If dateTimeValue = DateTime.MinValue Then
                            sReturnValue = ""
                        Else
                            sReturnValue = dateTimeValue.ToLongDateString
                        End If
                    Catch ex As Exception
                    End Try

                Case FieldDataType.Date
                    Try
                        dateTimeValue = CDate(CurrentActivityFieldDescriptor.GetValue(CurrentActivity))
                        If dateTimeValue = DateTime.MinValue Then
                            sReturnValue = ""
                        Else
                            sReturnValue = dateTimeValue.ToLongDateString
                        End If
                    Catch ex As Exception
                    End Try
                Case FieldDataType.UtcDateTime
                    Try
                        dateTimeValue = CDate(CurrentActivityFieldDescriptor.GetValue(CurrentActivity))
                        If dateTimeValue = DateTime.MinValue Then
                            sReturnValue = ""
                        Else
                            ' The UTC value becomes text through the implicit DateTime-to-String
                            ' conversion, so its format follows the current culture rather than
                            ' the long-date form used by the other date branches.
                            sReturnValue = dateTimeValue.ToUniversalTime
                        End If
                    Catch ex As Exception
                    End Try

                Case FieldDataType.Time
                    Try
                        dateTimeValue = CDate(CurrentActivityFieldDescriptor.GetValue(CurrentActivity))
                        If dateTimeValue = DateTime.MinValue Then
                            sReturnValue = ""
                        Else
                            sReturnValue = dateTimeValue.ToLongTimeString
                        End If
                    Catch ex As Exception
                    End Try

                ' For string types a Nothing value leaves sReturnValue empty, the same outcome as
                ' the list branches below.
                Case FieldDataType.LongString, _
                     FieldDataType.MediumString, _
                     FieldDataType.MultiSelect, _
                     FieldDataType.ShortString
                    Try
                        sFieldValue = CStr(CurrentActivityFieldDescriptor.GetValue(CurrentActivity))
                        If sFieldValue = Nothing Then
                            sFieldValue = ""
                        Else
                            sReturnValue = sFieldValue
                        End If
                    Catch ex As Exception
                    End Try
                Case FieldDataType.MultiSelectList
                    Try
                        sFieldValue = CStr(CurrentActivityFieldDescriptor.GetValue(CurrentActivity))
                        If sFieldValue = Nothing Then
                            sReturnValue = ""
                        Else
                            sReturnValue = sFieldValue
                        End If
                    Catch ex As Exception
                    End Try
                Case FieldDataType.List
                    Try
                        sFieldValue = CStr(CurrentActivityFieldDescriptor.GetValue(CurrentActivity))
                        If sFieldValue = Nothing Then
                            sReturnValue = ""
                        Else
                            sReturnValue = sFieldValue
                        End If
                    Catch ex As Exception
                    End Try
                ' Zero is treated as empty. A stored 42 returns "42", while 0 returns
                ' sEmptyReturnStringValue. A value too large for CInt throws, is caught, and also
                ' yields the default.
                Case FieldDataType.Long  'Number
                    Try
                        intValue = CInt(CurrentActivityFieldDescriptor.GetValue(CurrentActivity))
                        If intValue = 0 Then
                            sReturnValue = ""
                        Else
                            sReturnValue = intValue.ToString
                        End If
                    Catch ex As Exception
                    End Try

                ' The "c" format uses the current culture's currency symbol and decimals, so 12.5
                ' becomes "$12.50" under en-US. A zero amount returns the default text.
                Case FieldDataType.Currency
                    Try
                        Dim decValue As Decimal = CDec(CurrentActivityFieldDescriptor.GetValue(CurrentActivity))
                        If decValue = 0 Then
                            sReturnValue = ""
                        Else
                            sReturnValue = decValue.ToString("c")
                        End If
                    Catch ex As Exception
                    End Try
                Case FieldDataType.Float
                    Try
                        Dim dblValue As Double = CDbl(CurrentActivityFieldDescriptor.GetValue(CurrentActivity))
                        If dblValue = 0 Then
                            sReturnValue = ""
                        Else
                            sReturnValue = dblValue.ToString()
                        End If
                    Catch ex As Exception
                    End Try
                Case FieldDataType.Integer
                    Try
                        intValue = CInt(CurrentActivityFieldDescriptor.GetValue(CurrentActivity))
                        If intValue = 0 Then
                            sReturnValue = ""
                        Else
                            sReturnValue = intValue.ToString("d")
                        End If
                    Catch ex As Exception
                    End Try
                ' Image fields have no branch body, so they always return the default text.
                Case FieldDataType.Image
                Case FieldDataType.LongText
                    Try
                        sFieldValue = CStr(CurrentActivityFieldDescriptor.GetValue(CurrentActivity))
                        If sFieldValue = Nothing Then
                            sReturnValue = ""
                        Else
                            sReturnValue = sFieldValue
                        End If
                    Catch ex As Exception
                    End Try
                Case FieldDataType.ExtendedLongText
                    Try
                        sFieldValue = CStr(CurrentActivityFieldDescriptor.GetValue(CurrentActivity))
                        If sFieldValue = Nothing Then
                            sReturnValue = ""
                        Else
                            sReturnValue = sFieldValue
                        End If
                    Catch ex As Exception
                    End Try
                ' Boolean is the only type that never counts as empty: False returns the literal
                ' "False", not the default.
                Case FieldDataType.Boolean
                    Try
                        boolValue = CBool(CurrentActivityFieldDescriptor.GetValue(CurrentActivity))
                        If boolValue = False Then
                            sReturnValue = "False"
                        Else
                            sReturnValue = boolValue.ToString
                        End If
                    Catch ex As Exception
                    End Try
                ' Any other field type leaves sReturnValue empty and therefore returns the
                ' default.
                Case Else
                    Try

                    Catch ex As Exception

                    End Try
            End Select

            ' The default is applied before the markup checks, so a default of five or more
            ' characters that looks like RTF or HTML would also be converted.
            If sReturnValue = String.Empty Then
                sReturnValue = sEmptyReturnStringValue
            End If

            'Check for RTF formating
            If sReturnValue.Length >= 5 Then
                ' Markup detection only runs on values of at least five characters, the length of
                ' the "{\rtf" prefix; shorter values pass through unchanged.
                If sReturnValue.StartsWith("{\rtf") Then
                    ' A throwaway RichTextBox parses the RTF and exposes the plain text. The Using
                    ' block disposes the control on every call.
                    Using ltemp As New RichTextBox
                        ltemp.Rtf = sReturnValue
                        sReturnValue = ltemp.Text
                    End Using
                ElseIf sReturnValue.StartsWith("<!DOCTYPE html") Then
                    ' Values that start with an HTML doctype, or that contain span closing tags,
                    ' are handed to the RTF helpers to reduce them to plain text.
                    sReturnValue = RTF.ConvertHTMLtoTXT(sReturnValue)
                ElseIf sReturnValue.ToString.Contains("</span>") Then
                    sReturnValue = RTF.ConvertSpantoTXT(sReturnValue)
                Else
                    sReturnValue = sReturnValue
                End If
            End If

            ' Stripping markup can leave nothing, for example RTF with no visible text, so the
            ' default is applied a second time.
            If sReturnValue = String.Empty Then
                sReturnValue = sEmptyReturnStringValue
            End If
            Return sReturnValue
        Catch ex As Exception
            ' A failure inside GetTableValue, whatever its cause, is reported to callers as a
            ' missing field on TBL_Activity.
            Throw New Gallanex.Common.Classes.ExceptionCustom.ACTFieldNotFound("ACT field was not found: ", FieldName, "TBL_Activity")
        End Try
    End Function

#End Region

#Region "GetActivityFieldDescriptor...."
    ''' <summary>
    ''' Tries progressively looser interpretations of Datamember and returns the first descriptor
    ''' found, or Nothing when every attempt fails. Each rewrite starts again from the original
    ''' string, because Replace returns a new value and Datamember is never reassigned. The Replace
    ''' calls are case-sensitive, so only an upper-case "ACTIVITY " prefix is rewritten in these
    ''' steps.
    ''' </summary>
    Public Shared Function GetActivityFieldDescriptorByANY(ByVal HostFramework As ActFramework, ByVal Datamember As String) As ActivityFieldDescriptor
        Dim fld As ActivityFieldDescriptor

        Try
            'Try DisplayName
            fld = GetActivityFieldDescriptorByDisplayName(HostFramework, Datamember)
            ' The display name is checked first, so a field whose display name equals another
            ' field's data member name wins.
            If fld Is Nothing Then
                'Try Datamember
                fld = GetActivityFieldDescriptorByDataMember(HostFramework, Datamember)
            End If
            If fld Is Nothing Then
                'Try Localized Values
                fld = GetActivityFieldDescriptorLocalized(HostFramework, Datamember)
            End If
            ' Grid keys such as "ACTIVITY Regarding" reduce to "Regarding" here and are matched
            ' against the field's data member name.
            If fld Is Nothing Then
                'Try without any added "ACTIVITY" text
                fld = GetActivityFieldDescriptorByDataMember(HostFramework, Datamember.Replace("ACTIVITY ", ""))
            End If
            If fld Is Nothing Then
                'Try without "TBL_ACTIVITY"
                fld = GetActivityFieldDescriptorByDataMember(HostFramework, Datamember.Replace("TBL_ACTIVITY ", ""))
            End If
            ' These two steps turn a key into a flag-style name: "ACTIVITY Private" becomes
            ' "ISPrivate" and then "IS_Private".
            If fld Is Nothing Then
                'Try without with "ACTIVITY" and IS..."
                fld = GetActivityFieldDescriptorByDataMember(HostFramework, Datamember.Replace("ACTIVITY ", "IS"))
            End If
            If fld Is Nothing Then
                'Try without with "ACTIVITY" and IS_..."
                fld = GetActivityFieldDescriptorByDataMember(HostFramework, Datamember.Replace("ACTIVITY ", "IS_"))
            End If
            ' The stripped name is also tried as a display name, so "ACTIVITY Date" can match a
            ' field displayed as "Date".
            If fld Is Nothing Then
                'Fix a bug throwing the error when Datemember = "ACTIVITY Date", change to ActivityField DATE__DATE and fix 
                'Try with "ACTIVITY"" only
                fld = GetActivityFieldDescriptorByDisplayName(HostFramework, Datamember.Replace("ACTIVITY ", ""))
            End If
            If fld Is Nothing Then
                ' The comparison is exact and case-sensitive. Only this key gets the built-in
                ' DATE__DATE descriptor as a last resort; it is the key that
                ' AddColumnsForDefaultLayout creates for the Date column.
                If Datamember = "ACTIVITY Date" Then
                    fld = New ActivityFieldDescriptor(ActivityField.DATE__DATE)
                End If
            End If

            Return fld
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Maps known upper-case "ACTIVITY xxx" keys to the display names used by the framework, and
    ''' otherwise looks up the data member name with the prefix removed.
    ''' </summary>
    Public Shared Function GetActivityFieldDescriptorLocalized(ByVal HostFramework As ActFramework, ByVal Datamember As String) As ActivityFieldDescriptor
        Try
            ' Upper-casing makes the Case labels and the prefix removal in Case Else independent
            ' of the caller's casing.
            Datamember = Datamember.ToUpper

            Select Case Datamember
                Case "ACTIVITY CREATE_DATE"
                    Return GetActivityFieldDescriptorByDisplayName(HostFramework, "Create Date")
                Case "ACTIVITY IS_CLEARED"
                    Return GetActivityFieldDescriptorByDisplayName(HostFramework, "Cleared")
                Case "ACTIVITY EDIT_DATE"
                    Return GetActivityFieldDescriptorByDisplayName(HostFramework, "EDIT DATE")
                Case "ACTIVITY END_DATE_TIME"
                    Return GetActivityFieldDescriptorByDisplayName(HostFramework, "Occur End Time")
                Case "ACTIVITY START_DATE_TIME"
                    Return GetActivityFieldDescriptorByDisplayName(HostFramework, "Date")
                Case "ACTIVITY IS_PRIVATE"
                    Return GetActivityFieldDescriptorByDisplayName(HostFramework, "Private")
                Case "ACTIVITY ORGANIZER", "ORGANIZER"
                    Return GetActivityFieldDescriptorByDisplayName(HostFramework, "Scheduled For")
                Case "ACTIVITY RECORD_CREATOR"
                    Return GetActivityFieldDescriptorByDisplayName(HostFramework, "Scheduled By")
                Case "ACTIVITY ACTIVITY_TYPE"
                    Return GetActivityFieldDescriptorByDisplayName(HostFramework, "Type")
                Case "ACTIVITY ALARMED"
                    Return GetActivityFieldDescriptorByDisplayName(HostFramework, "IS ALARMED")
                ' Recurses into GetActivityFieldDescriptorByANY with "DurationValue". That call
                ' reaches this method again only as "DURATIONVALUE", which falls to Case Else, so
                ' the recursion stops after one level.
                Case "ACTIVITY DURATIONVALUE"
                    Return GetActivityFieldDescriptorByANY(HostFramework, "DurationValue")
                Case Else
                    ' For example, "ACTIVITY REGARDING" becomes "REGARDING", which ByDataMember
                    ' matches regardless of case.
                    Return GetActivityFieldDescriptorByDataMember(HostFramework, Datamember.Replace("ACTIVITY ", ""))
            End Select
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Scans every activity field descriptor in framework order and returns the first whose display
    ''' name matches, ignoring case, or Nothing if none match. A Nothing sDisplayName throws once a
    ''' descriptor with a display name is reached, and the exception is rethrown to the caller.
    ''' </summary>
    Public Shared Function GetActivityFieldDescriptorByDisplayName(ByVal HostFramework As ActFramework, ByVal sDisplayName As String) As ActivityFieldDescriptor
        Try
            Dim CurrentActivityFieldDescriptor As ActivityFieldDescriptor
            For Each dbFieldDescriptor As Act.Framework.ComponentModel.DBFieldDescriptor In HostFramework.Activities.GetFieldDescriptors()
                ' CType assumes each descriptor from the activity manager is an
                ' ActivityFieldDescriptor. Any other type would throw an InvalidCastException,
                ' which is rethrown.
                CurrentActivityFieldDescriptor = CType(dbFieldDescriptor, ActivityFieldDescriptor)

                ' Descriptors without a display name are skipped, so ToUpper is never called on
                ' Nothing.
                If CurrentActivityFieldDescriptor.DisplayName IsNot Nothing Then
                    If sDisplayName.ToUpper = CurrentActivityFieldDescriptor.DisplayName.ToUpper Then
                        Return CurrentActivityFieldDescriptor
                    End If
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try

        Return Nothing
    End Function

    ''' <summary>
    ''' Same scan as the display-name lookup, but compares the descriptor's Name, ignoring case. The
    ''' first match wins and Nothing means no field has that name.
    ''' </summary>
    Public Shared Function GetActivityFieldDescriptorByDataMember(ByVal HostFramework As ActFramework, ByVal sDatamember As String) As ActivityFieldDescriptor
        Try
            Dim CurrentActivityFieldDescriptor As ActivityFieldDescriptor

            For Each dbFieldDescriptor As Act.Framework.ComponentModel.DBFieldDescriptor In HostFramework.Activities.GetFieldDescriptors()
                CurrentActivityFieldDescriptor = CType(dbFieldDescriptor, ActivityFieldDescriptor)

                If CurrentActivityFieldDescriptor.Name IsNot Nothing Then
                    If sDatamember.ToUpper = CurrentActivityFieldDescriptor.Name.ToUpper Then
                        Return CurrentActivityFieldDescriptor
                    End If
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try

        Return Nothing
    End Function
#End Region

    ''' <summary>
    ''' Looks for the contact among the activity's own contact list first, then falls back to
    ''' GetCurrentContact with the same ID string. A contact already attached to the activity is
    ''' returned without a further lookup.
    ''' </summary>
    Public Shared Function GetContactFromActivitesContactList(ByRef HostApplication As Act.UI.ActApplication, ByVal HostFramework As ActFramework, ByVal CurrentIDString As String, ByVal cAppointmentContactList As ContactList) As Contact
        Dim Contact As Contact

        Try
            For Each Contact In cAppointmentContactList
                ' The IDs are compared as text, so CurrentIDString must use the same format that
                ' Contact.ID.ToString produces.
                If CurrentIDString = Contact.ID.ToString Then
                    Return Contact
                End If
            Next
            'If no match continue
            Return GetCurrentContact(HostApplication, HostFramework, CurrentIDString, False)
        Catch ex As Exception
            Throw ex
        End Try
    End Function


#Region "Columns Setups"
    ''' <summary>
    ''' Creates the Activity Columns
    ''' </summary>
    Public Shared Sub AddColumnsForDefaultLayout(ByVal HostFramework As ActFramework, ByVal GridEx As Janus.Windows.GridEX.GridEX, ByVal lVisible As Boolean)
        ' Each column is created through GridExColumnCreate with the "ACTIVITY" table prefix and
        ' then looked up by the combined key "ACTIVITY " plus the field. Widths and alignment are
        ' set only when the column exists and lVisible is True, so hidden columns keep whatever
        ' GridExColumnCreate gave them.
        Try

            'Activity
            GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.Boolean, "ACTIVITY", "IsCleared", "IsCleared", "Cleared", lVisible)
            ' "And" evaluates both operands, which is harmless here because neither side has side
            ' effects.
            If GridEx.RootTable.Columns("ACTIVITY IsCleared") IsNot Nothing And lVisible = True Then
                GridEx.RootTable.Columns("ACTIVITY IsCleared").Width = 55
            End If

            ' TypeName and PriorityName are created as index-based lists, so the grid holds list
            ' positions and shows their names.
            GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.ListByIndex, "ACTIVITY", "TypeName", "TypeName", "Type", lVisible)
            If GridEx.RootTable.Columns("ACTIVITY TypeName") IsNot Nothing And lVisible = True Then
                GridEx.RootTable.Columns("ACTIVITY TypeName").Width = 90
            End If

            GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.Date, "ACTIVITY", "Date", "Date", "Date", lVisible)
            If GridEx.RootTable.Columns("ACTIVITY Date") IsNot Nothing And lVisible = True Then
                GridEx.RootTable.Columns("ACTIVITY Date").Width = 80
            End If

            GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.Time, "ACTIVITY", "Time", "Time", "Time", lVisible)
            If GridEx.RootTable.Columns("ACTIVITY Time") IsNot Nothing And lVisible = True Then
                GridEx.RootTable.Columns("ACTIVITY Time").Width = 80
                GridEx.RootTable.Columns("ACTIVITY Time").TextAlignment = TextAlignment.Far
            End If

            GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.ListByIndex, "ACTIVITY", "PriorityName", "PriorityName", "Priority", lVisible)
            If GridEx.RootTable.Columns("ACTIVITY PriorityName") IsNot Nothing And lVisible = True Then
                GridEx.RootTable.Columns("ACTIVITY PriorityName").Width = 80
                GridEx.RootTable.Columns("ACTIVITY PriorityName").TextAlignment = TextAlignment.Center
            End If

            ' ScheduledWith is created as an index list and then switched to a multi-select list
            ' column, because an activity can be scheduled with several contacts.
            GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.ListByIndex, "ACTIVITY", "ScheduledWith", "ScheduledWith", "ScheduledWith", lVisible)
            If GridEx.RootTable.Columns("ACTIVITY ScheduledWith") IsNot Nothing And lVisible = True Then
                GridEx.RootTable.Columns("ACTIVITY ScheduledWith").Width = 150
                GridEx.RootTable.Columns("ACTIVITY ScheduledWith").ColumnType = ColumnType.MultiSelectList
            End If

            GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.ShortString, "ACTIVITY", "Regarding", "Regarding", "Regarding", lVisible)
            If GridEx.RootTable.Columns("ACTIVITY Regarding") IsNot Nothing And lVisible = True Then
                GridEx.RootTable.Columns("ACTIVITY Regarding").Width = 315
            End If

            GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.ShortString, "ACTIVITY", "Location", "Location", "Location", lVisible)
            If GridEx.RootTable.Columns("ACTIVITY Location") IsNot Nothing And lVisible = True Then
                GridEx.RootTable.Columns("ACTIVITY Location").Width = 125
            End If

            GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.ShortString, "ACTIVITY", "Details", "Details", "Details", lVisible)
            If GridEx.RootTable.Columns("ACTIVITY Details") IsNot Nothing And lVisible = True Then
                GridEx.RootTable.Columns("ACTIVITY Details").Width = 125
            End If

            GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.ShortString, "ACTIVITY", "Duration", "Duration", "Duration", lVisible)
            If GridEx.RootTable.Columns("ACTIVITY Duration") IsNot Nothing And lVisible = True Then
                GridEx.RootTable.Columns("ACTIVITY Duration").Width = 125
            End If



            GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.ShortString, "ACTIVITY", "AssociatedWith", "AssociatedWith", "AssociatedWith", lVisible)
            If GridEx.RootTable.Columns("ACTIVITY AssociatedWith") IsNot Nothing And lVisible = True Then
                GridEx.RootTable.Columns("ACTIVITY AssociatedWith").Width = 150
            End If

        Catch ex As Exception
            ' Any grid error is rethrown, so a failure partway through leaves the columns created
            ' so far in place.
            Throw ex
        End Try
    End Sub


#End Region

End Class
