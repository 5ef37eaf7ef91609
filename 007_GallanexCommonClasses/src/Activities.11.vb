' Turns one field of an Act activity into merge-ready text, lists the merge fields offered for
' activities, and finds an activity field descriptor by its display name. GetTableValue looks up
' the field's descriptor through the host framework and formats the value by the descriptor's
' field type. It then substitutes the caller's empty-value default and converts RTF content to
' plain text through a RichTextBox. Any exception that reaches its outer handler comes back to the
' caller as ACTFieldNotFound, naming the field and "TBL_Activity". The other two methods are
' independent: one returns a fixed list, and the other does a case-insensitive scan of the
' framework's descriptors.
Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.Framework.Database
Imports Act.Framework.ComponentModel
Imports Gallanex.Common.Classes.ExceptionCustom
Imports System.Windows.Forms

Partial Public Class Activities

    ''' <summary>
    ''' Method used to retrieve a field value from an Activity, given the Field Name.
    ''' </summary>
    ''' <param name="sEmptyReturnStringValue">The value that will be returned if the actual value is empty.</param>
    ''' <returns>A string formatted value to be merged in.</returns>
    Public Shared Function GetTableValue(ByVal HostFramework As ActFramework, ByVal FieldName As String, ByVal CurrentActivity As Act.Framework.Activities.Activity, ByVal sEmptyReturnStringValue As String) As String
        ' Starts empty so that an unhandled field type or a swallowed conversion error leaves it
        ' empty, which the later checks replace with sEmptyReturnStringValue.
        Dim sReturn As String = String.Empty

        Try
            Dim oFieldDesc As ActivityFieldDescriptor
            ' A lookup that throws is reported as ACTFieldNotFound here rather than with the
            ' lookup's own exception.
            Try
                oFieldDesc = CType(HostFramework.Activities.GetFieldDescriptor(FieldName), Act.Framework.Activities.ActivityFieldDescriptor)
            Catch oEx As Exception
                Throw New ACTFieldNotFound("ACT field was not found: ", FieldName, "TBL_Activity")
            End Try

            ' A lookup that returns Nothing instead of throwing gets the same ACTFieldNotFound, so
            ' both kinds of miss look identical to the caller.
            If oFieldDesc Is Nothing Then
                Throw New ACTFieldNotFound("ACT field was not found: ", FieldName, "TBL_Activity")
            End If

            ' Scratch values shared by all the cases below; each case reads the activity value
            ' through the descriptor and converts it to its own type.
            Dim stemp As String = Nothing
            Dim dTemp As New DateTime
            Dim iTemp As Integer = 0
            Dim bTemp As Boolean = False

            ' Dispatches on the Act field type, so the same field name can format differently
            ' depending on how the field is defined.
            Select Case oFieldDesc.ACTFieldType
                Case FieldDataType.Date
                    ' A failed Date conversion falls back to the empty-value default.
                    Try
                        dTemp = CType(oFieldDesc.GetValue(CurrentActivity), DateTime)
                        ' In VB, comparing a DateTime with Nothing compares it with the default
                        ' DateTime. An unset date, including a Nothing value that CType turned
                        ' into the default, therefore yields "" instead of the minimum date's
                        ' text.
                        If dTemp = Nothing Then
                            sReturn = ""
                        Else
                            ' Date only, in the current culture's long date pattern; the time part
                            ' is dropped.
                            sReturn = dTemp.ToLongDateString()
                        End If
                    Catch

                    End Try
                ' Creation dates are formatted exactly like plain Date fields.
                Case FieldDataType.CreateDate
                    Try
                        dTemp = CType(oFieldDesc.GetValue(CurrentActivity), DateTime)
                        If dTemp = Nothing Then
                            sReturn = ""
                        Else
                            sReturn = dTemp.ToLongDateString()
                        End If
                    Catch

                    End Try
                Case FieldDataType.DateTime
                    Try
                        dTemp = CType(oFieldDesc.GetValue(CurrentActivity), DateTime)
                        If dTemp = Nothing Then
                            sReturn = ""
                        Else
                            ' The parameterless ToString gives the current culture's short date
                            ' plus long time.
                            sReturn = dTemp.ToString()
                        End If
                    Catch

                    End Try
                Case FieldDataType.Time
                    Try
                        dTemp = CType(oFieldDesc.GetValue(CurrentActivity), DateTime)
                        If dTemp = Nothing Then
                            sReturn = ""
                        Else
                            ' Only the time of day is kept, in the current culture's long time
                            ' pattern.
                            sReturn = dTemp.ToLongTimeString()
                        End If
                    Catch

                    End Try
                Case FieldDataType.String, FieldDataType.Memo, FieldDataType.Url, FieldDataType.Email
                    Try
                        stemp = CType(oFieldDesc.GetValue(CurrentActivity), String)
                        ' VB string comparison treats Nothing and "" as equal, so both take this
                        ' branch. That branch sets stemp, not sReturn, but sReturn is still empty,
                        ' so the outcome matches the other string cases: the default is used.
                        If stemp = Nothing Then
                            stemp = ""
                        Else
                            sReturn = stemp
                        End If
                    Catch

                    End Try

                Case FieldDataType.WebUrl
                    Try
                        stemp = CType(oFieldDesc.GetValue(CurrentActivity), String)
                        ' Web URLs are read as plain strings; a Nothing or empty value ends up as
                        ' the default.
                        If stemp = Nothing Then
                            sReturn = ""
                        Else
                            sReturn = stemp
                        End If
                    Catch

                    End Try

                Case FieldDataType.Phone
                    Try
                        ' Phone values are passed through unformatted, exactly as stored.
                        stemp = CType(oFieldDesc.GetValue(CurrentActivity), String)
                        If stemp = Nothing Then
                            sReturn = ""
                        Else
                            sReturn = stemp
                        End If
                    Catch

                    End Try

                Case FieldDataType.Number
                    Try
                        ' CType from Object uses VB conversion rules, so a fractional value is
                        ' rounded to an Integer. A value outside the Integer range throws, is
                        ' swallowed, and leaves the result empty.
                        iTemp = CType(oFieldDesc.GetValue(CurrentActivity), Integer)
                        ' Comparing an Integer with Nothing means comparing it with 0, so a stored
                        ' 0 becomes "" and then the caller's default.
                        If iTemp = Nothing Then
                            sReturn = ""
                        Else
                            sReturn = iTemp.ToString
                        End If
                    Catch

                    End Try
                Case FieldDataType.Currency
                    Try
                        ' CDec accepts any numeric or numeric string value. A zero amount is
                        ' treated as empty, so 0 merges as the default rather than as a currency
                        ' amount.
                        Dim decValue As Decimal = CDec(oFieldDesc.GetValue(CurrentActivity))
                        If decValue = 0 Then
                            sReturn = ""
                        Else
                            ' The "c" format uses the current culture's currency symbol and
                            ' grouping, e.g. 1234.5 becomes "$1,234.50" under en-US.
                            sReturn = decValue.ToString("c")
                        End If
                    Catch

                    End Try
                Case FieldDataType.Percent
                    Try
                        iTemp = CType(oFieldDesc.GetValue(CurrentActivity), Integer)
                        If iTemp = Nothing Then
                            sReturn = ""
                        Else
                            ' The "d" format prints the bare integer with no percent sign, e.g. 15
                            ' becomes "15"; 0 becomes the default as in the Number case.
                            sReturn = iTemp.ToString("d")
                        End If
                    Catch

                    End Try

                Case FieldDataType.Integer
                    Try
                        iTemp = CType(oFieldDesc.GetValue(CurrentActivity), Integer)
                        If iTemp = Nothing Then
                            sReturn = ""
                        Else
                            ' Same rules as Number and Percent: rounding on conversion, and zero
                            ' maps to the default.
                            sReturn = iTemp.ToString("d")
                        End If
                    Catch

                    End Try
                ' No handling for day-of-month fields, so they always merge as
                ' sEmptyReturnStringValue.
                Case FieldDataType.DayOfMonth

                Case FieldDataType.Picture
                    Try
                        ' Picture values are read as strings; a value of another type makes the
                        ' cast throw, which is swallowed and leaves the default.
                        stemp = CType(oFieldDesc.GetValue(CurrentActivity), String)
                        If stemp = Nothing Then
                            sReturn = ""
                        Else
                            sReturn = stemp
                        End If
                    Catch

                    End Try
                Case FieldDataType.Attachment
                    Try
                        ' Attachments follow the same string rules as pictures.
                        stemp = CType(oFieldDesc.GetValue(CurrentActivity), String)
                        If stemp = Nothing Then
                            sReturn = ""
                        Else
                            sReturn = stemp
                        End If
                    Catch

                    End Try
                Case FieldDataType.BooleanLogic
                    Try
                        bTemp = CType(oFieldDesc.GetValue(CurrentActivity), Boolean)
                        ' A false value is written out explicitly as "False", so a Boolean field
                        ' never falls back to the default unless the cast itself fails.
                        If bTemp = False Then
                            sReturn = "False"
                        Else
                            sReturn = bTemp.ToString
                        End If
                    Catch

                    End Try
                ' Any other field type leaves sReturn empty, so it merges as the default.
                Case Else
                    Try
                    Catch

                    End Try
            End Select

            ' This first substitution happens before the RTF check, so a default value that is
            ' itself RTF is also converted to plain text.
            If sReturn = String.Empty Then
                sReturn = sEmptyReturnStringValue
            End If

            ' The length guard keeps Substring(0, 5) from throwing on values shorter than five
            ' characters.
            If sReturn.Length >= 5 Then
                ' Case-sensitive test for the opening of an RTF document, which is how memo-style
                ' fields can store formatted text.
                If sReturn.Substring(0, 5) = "{\rtf" Then

                    ' The RichTextBox serves only as an RTF parser and is disposed after each
                    ' call. RTF it cannot parse makes the Rtf setter throw, and the outer handler
                    ' turns that into ACTFieldNotFound.
                    Using o As New RichTextBox
                        o.Rtf = sReturn
                        sReturn = o.Text()
                    End Using

                Else
                    sReturn = sReturn
                End If
            End If

            ' A second check covers RTF whose plain text is empty, so the caller still gets the
            ' default.
            If sReturn = String.Empty Then
                sReturn = sEmptyReturnStringValue
            End If

            Return sReturn
        Catch ex As Exception
            ' Every exception, whether from the RTF conversion, the lookup or elsewhere, is
            ' replaced by ACTFieldNotFound, so the caller sees only the field name and table, not
            ' the original cause.
            Throw New ACTFieldNotFound("ACT field was not found: ", FieldName, "TBL_Activity")
        End Try

    End Function

    ''' <summary>
    ''' Returns a newly built ArrayList of ObjectMergeField entries in a fixed order. Each entry is
    ''' built from a field name, a display label, the name again, a key usually of the form "TSK:"
    ''' plus an Act field name, Nothing, and "OBJ:Activity".
    ''' </summary>
    Public Shared Function GetActivityMergeFields(ByVal ACTFM As Act.Framework.ActFramework) As Collections.ArrayList
        Try
            Dim oMergeFieldCollection As New Collections.ArrayList

            With oMergeFieldCollection
                .Add(New Gallanex.Common.Classes.Objects.ObjectMergeField("AccessorName", "Accessor Name", "AccessorName", "TSK" & ":" & "AccessorName", Nothing, "OBJ" & ":" & "Activity"))
                .Add(New Gallanex.Common.Classes.Objects.ObjectMergeField("AccessorName", "Accessor Name", "AccessorName", "TSK" & ":" & "AccessorName", Nothing, "OBJ" & ":" & "Activity"))
                .Add(New Gallanex.Common.Classes.Objects.ObjectMergeField("AccessorName", "Accessor Name", "AccessorName", "TSK" & ":" & "AccessorName", Nothing, "OBJ" & ":" & "Activity"))
                .Add(New Gallanex.Common.Classes.Objects.ObjectMergeField("ActivityContacts", "Activity Contacts", "ActivityContacts", "TSK" & ":" & "ActivityContacts", Nothing, "OBJ" & ":" & "Activity"))
                .Add(New Gallanex.Common.Classes.Objects.ObjectMergeField("AlarmDue", "Alarm Due", "AlarmDue", "TSK" & ":" & "AlarmDue", Nothing, "OBJ" & ":" & "Activity"))
                .Add(New Gallanex.Common.Classes.Objects.ObjectMergeField("AssociatedWith", "Associated With", "AssociatedWith", "TSK" & ":" & "AssociatedWith", Nothing, "OBJ" & ":" & "Activity"))
                .Add(New Gallanex.Common.Classes.Objects.ObjectMergeField("ContactCount", "Activity Contacts Count", "ContactCount", "TSK" & ":" & "ContactCount", Nothing, "OBJ" & ":" & "Activity"))
                .Add(New Gallanex.Common.Classes.Objects.ObjectMergeField("Details", "Details", "Details", "TSK" & ":" & "Details", Nothing, "OBJ" & ":" & "Activity"))
                .Add(New Gallanex.Common.Classes.Objects.ObjectMergeField("EventName", "Event Name", "EventName", "TSK" & ":" & "EventName", Nothing, "OBJ" & ":" & "Activity"))
                .Add(New Gallanex.Common.Classes.Objects.ObjectMergeField("InvitationStatus", "Invitation Status", "InvitationStatus", "TSK" & ":" & "InvitationStatus", Nothing, "OBJ" & ":" & "Activity"))
                .Add(New Gallanex.Common.Classes.Objects.ObjectMergeField("Location", "Location", "Location", "TSK" & ":" & "Location", Nothing, "OBJ" & ":" & "Activity"))
                .Add(New Gallanex.Common.Classes.Objects.ObjectMergeField("Organizer", "Organizer", "Organizer", "TSK" & ":" & "Organizer", Nothing, "OBJ" & ":" & "Activity"))
                .Add(New Gallanex.Common.Classes.Objects.ObjectMergeField("PriorityId", "Priority Number", "PriorityId", "TSK" & ":" & "PriorityId", Nothing, "OBJ" & ":" & "Activity"))
                .Add(New Gallanex.Common.Classes.Objects.ObjectMergeField("PriorityName", "Priority Name", "PriorityName", "TSK" & ":" & "PriorityName", Nothing, "OBJ" & ":" & "Activity"))
                .Add(New Gallanex.Common.Classes.Objects.ObjectMergeField("RecurCount", "Recurrance Count", "RecurCount", "TSK" & ":" & "RecurCount", Nothing, "OBJ" & ":" & "Activity"))
                .Add(New Gallanex.Common.Classes.Objects.ObjectMergeField("RecurEndDate", "Recurrance End Date", "RecurEndDate", "TSK" & ":" & "RecurEndDate", Nothing, "OBJ" & ":" & "Activity"))
                .Add(New Gallanex.Common.Classes.Objects.ObjectMergeField("Regarding", "Regarding", "Regarding", "TSK" & ":" & "Regarding", Nothing, "OBJ" & ":" & "Activity"))
                .Add(New Gallanex.Common.Classes.Objects.ObjectMergeField("Resources", "Resources", "Resources", "TSK" & ":" & "Resources", Nothing, "OBJ" & ":" & "Activity"))
                .Add(New Gallanex.Common.Classes.Objects.ObjectMergeField("ScheduledBy", "Scheduled By", "ScheduledBy", "TSK" & ":" & "ScheduledBy", Nothing, "OBJ" & ":" & "Activity"))
                .Add(New Gallanex.Common.Classes.Objects.ObjectMergeField("ScheduledFor", "Scheduled For", "ScheduledFor", "TSK" & ":" & "ScheduledFor", Nothing, "OBJ" & ":" & "Activity"))
                .Add(New Gallanex.Common.Classes.Objects.ObjectMergeField("ScheduledWith", "Scheduled With Contact", "ScheduledWith", "TSK" & ":" & "ScheduledWith", Nothing, "OBJ" & ":" & "Activity"))
                .Add(New Gallanex.Common.Classes.Objects.ObjectMergeField("ScheduledWithCompany", "Scheduled With Company", "ScheduledWithCompany", "TSK" & ":" & "ScheduledWithCompany", Nothing, "OBJ" & ":" & "Activity"))
                .Add(New Gallanex.Common.Classes.Objects.ObjectMergeField("ScheduledWithEmail", "Scheduled With Email", "ScheduledWithEmail", "TSK" & ":" & "ScheduledWithEmail", Nothing, "OBJ" & ":" & "Activity"))
                .Add(New Gallanex.Common.Classes.Objects.ObjectMergeField("ScheduledWithPhone", "Scheduled With Phone", "ScheduledWithPhone", "TSK" & ":" & "ScheduledWithPhone", Nothing, "OBJ" & ":" & "Activity"))
                .Add(New Gallanex.Common.Classes.Objects.ObjectMergeField("ScheduledWithPhoneExt", "Scheduled With Phone Ext", "ScheduledWithPhoneExt", "TSK" & ":" & "ScheduledWithPhoneExt", Nothing, "OBJ" & ":" & "Activity"))
                .Add(New Gallanex.Common.Classes.Objects.ObjectMergeField("CreateDate", "Date - Created", "CreateDate", "TSK" & ":" & "CreateDate", Nothing, "OBJ" & ":" & "Activity"))
                .Add(New Gallanex.Common.Classes.Objects.ObjectMergeField("EditDate", "Date - Edited", "EditDate", "TSK" & ":" & "EditDate", Nothing, "OBJ" & ":" & "Activity"))
                .Add(New Gallanex.Common.Classes.Objects.ObjectMergeField("OccurEndTime", "Date - End", "OccurEndTime", "TSK" & ":" & "OccurEndTime", Nothing, "OBJ" & ":" & "Activity"))
                .Add(New Gallanex.Common.Classes.Objects.ObjectMergeField("OccurTime", "Date - Start", "OccurTime", "TSK" & ":" & "OccurTime", Nothing, "OBJ" & ":" & "Activity"))
                ' The "long" and "Date and Time" variants have distinct names but reuse the
                ' TSK:OccurTime or TSK:OccurEndTime key. Several merge names therefore point at
                ' the same underlying activity field and differ only in their name and label.
                .Add(New Gallanex.Common.Classes.Objects.ObjectMergeField("OccurTimeLong", "Date - Start (long)", "OccurTimeLong", "TSK" & ":" & "OccurTime", Nothing, "OBJ" & ":" & "Activity"))
                .Add(New Gallanex.Common.Classes.Objects.ObjectMergeField("OccurEndTimeLong", "Date - End (long)", "OccurEndTimeLong", "TSK" & ":" & "OccurEndTime", Nothing, "OBJ" & ":" & "Activity"))
                .Add(New Gallanex.Common.Classes.Objects.ObjectMergeField("OccurDateTime", "Date and Time - Start", "OccurDateTime", "TSK" & ":" & "OccurTime", Nothing, "OBJ" & ":" & "Activity"))
                .Add(New Gallanex.Common.Classes.Objects.ObjectMergeField("OccurDateTimeEndTime", "Date and Time - End", "OccurDateTimeEndTime", "TSK" & ":" & "OccurEndTime", Nothing, "OBJ" & ":" & "Activity"))
                .Add(New Gallanex.Common.Classes.Objects.ObjectMergeField("OccurDateTimeLong", "Date and Time - Start (long)", "OccurDateTimeLong", "TSK" & ":" & "OccurTime", Nothing, "OBJ" & ":" & "Activity"))
                .Add(New Gallanex.Common.Classes.Objects.ObjectMergeField("OccurDateTimeEndTimeLong", "Date and Time - End (long)", "OccurDateTimeEndTimeLong", "TSK" & ":" & "OccurEndTime", Nothing, "OBJ" & ":" & "Activity"))
                .Add(New Gallanex.Common.Classes.Objects.ObjectMergeField("StartTime", "Start Time", "StartTime", "TSK" & ":" & "StartTime", Nothing, "OBJ" & ":" & "Activity"))
                .Add(New Gallanex.Common.Classes.Objects.ObjectMergeField("TimeAndDurationString", "Time - Date, Time and Duration", "TimeAndDurationString", "TSK" & ":" & "TimeAndDurationString", Nothing, "OBJ" & ":" & "Activity"))
                .Add(New Gallanex.Common.Classes.Objects.ObjectMergeField("TimeString", "Time - Date and Time", "TimeString", "TSK" & ":" & "TimeString", Nothing, "OBJ" & ":" & "Activity"))
                .Add(New Gallanex.Common.Classes.Objects.ObjectMergeField("Duration", "Time - Duration", "Duration", "TSK" & ":" & "Duration", Nothing, "OBJ" & ":" & "Activity"))
                .Add(New Gallanex.Common.Classes.Objects.ObjectMergeField("DurationValue", "Time - DurationValue", "DurationValue", "TSK" & ":" & "DurationValue", Nothing, "OBJ" & ":" & "Activity"))
                .Add(New Gallanex.Common.Classes.Objects.ObjectMergeField("ListDisplayOccurEndTime", "Time - End", "ListDisplayOccurEndTime", "TSK" & ":" & "ListDisplayOccurEndTime", Nothing, "OBJ" & ":" & "Activity"))
                .Add(New Gallanex.Common.Classes.Objects.ObjectMergeField("ListDisplayOccurTime", "Time - Start", "ListDisplayOccurTime", "TSK" & ":" & "ListDisplayOccurTime", Nothing, "OBJ" & ":" & "Activity"))
                ' Unlike every other entry, the key here is "TypeName" without the "TSK:" prefix.
                .Add(New Gallanex.Common.Classes.Objects.ObjectMergeField("TypeName", "Type", "TypeName", "TypeName", Nothing, "OBJ" & ":" & "Activity"))
            End With

            Return oMergeFieldCollection
        Catch ex As Exception
            ' Rethrows the same exception object to the caller unchanged.
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Returns the first descriptor whose DisplayName matches sDisplayName ignoring case, or
    ''' Nothing when none matches or CommonPlugin.ACTFM is not set. A Nothing sDisplayName raises an
    ''' exception that is rethrown.
    ''' </summary>
    Public Shared Function GetActivityFieldDescriptorByDisplayName(ByVal HostFramework As ActFramework, ByVal sDisplayName As String) As ActivityFieldDescriptor
        Try
            ' The gate checks the shared CommonPlugin.ACTFM, not the HostFramework argument, so
            ' the search is skipped whenever that shared value is Nothing, even if a valid
            ' framework was passed in.
            If CommonPlugin.ACTFM IsNot Nothing Then
                ' The descriptor collection is held as Object, and For Each casts each element to
                ' ActivityFieldDescriptor; an element of another type would throw.
                Dim objTemp As Object = HostFramework.Activities.GetFieldDescriptors
                For Each fielddesc As ActivityFieldDescriptor In objTemp
                    ' ToUpper is culture-sensitive, and the first match in the framework's order
                    ' wins if several display names differ only by case.
                    If sDisplayName.ToUpper = fielddesc.DisplayName.ToUpper Then
                        Return fielddesc
                    End If
                Next
            End If
            ' Also reached when CommonPlugin.ACTFM is Nothing, so callers must handle Nothing for
            ' both "not found" and "not available".
            Return Nothing
        Catch ex As Exception
            Throw ex
        End Try
    End Function

End Class
