''' <summary>
''' Builds the merge-field list offered for activities: fixed fields first, then extended columns
''' read from ACT_COLUMNS.
''' </summary>
Public Class Activities
    ''' <summary>
    ''' lShowColumnNames only changes the labels of database-derived fields; the fixed entries are
    ''' always added the same way.
    ''' </summary>
    Shared Function GetActivityMergeFields(ByVal lShowColumnNames As Boolean, ByVal ConnectString As String, ByVal addCUST As Boolean) As ArrayList
        Dim retActivityTable As DataTable

        ' The whole build, including the single database call at the end, runs inside this block,
        ' so a failure anywhere after the fixed entries have been added still ends in the Catch
        ' below.
        Try
            ' A new ArrayList is created on every call, so each caller owns its result and may add
            ' to it or reorder it without affecting later calls. The list is untyped, and every
            ' element added below is an Objects.ObjectMergeField, so consumers cast each element
            ' to that type.
            Dim retActivityMergeFields As New ArrayList

            ' Fixed entries are added in this order and always come before every database column,
            ' so this order is the order the user sees. Each repeats its key as first and third
            ' argument and passes "OBJ:Activity" last.
            retActivityMergeFields.Add(New Objects.ObjectMergeField( _
                                            "AccessorName", _
                                            "Accessor Name", _
                                            "AccessorName", _
                                            "TSK:AccessorName", , "OBJ:Activity"))

            ' In the fixed entries the fourth argument is usually "TSK:" plus the key. The
            ' exceptions are the long and combined date entries and TypeName, further down.
            retActivityMergeFields.Add(New Objects.ObjectMergeField( _
                                            "ActivityContacts", _
                                            "Activity Contacts", _
                                            "ActivityContacts", _
                                            "TSK:ActivityContacts", , "OBJ:Activity"))

            retActivityMergeFields.Add(New Objects.ObjectMergeField( _
                                            "AlarmDue", _
                                            "Alarm Due", _
                                            "AlarmDue", _
                                            "TSK:AlarmDue", , "OBJ:Activity"))

            retActivityMergeFields.Add(New Objects.ObjectMergeField( _
                                            "AssociatedWith", _
                                            "Associated With", _
                                            "AssociatedWith", _
                                            "TSK:AssociatedWith", , "OBJ:Activity"))

            ' The first block is in alphabetical order of the key, not of the label. That is why
            ' ContactCount sits after AssociatedWith even though its label starts with "Activity";
            ' a new entry should go by key to keep that order.
            retActivityMergeFields.Add(New Objects.ObjectMergeField( _
                                            "ContactCount", _
                                            "Activity Contacts Count", _
                                            "ContactCount", _
                                            "TSK:ContactCount", , "OBJ:Activity"))

            retActivityMergeFields.Add(New Objects.ObjectMergeField( _
                                            "Details", _
                                            "Details", _
                                            "Details", _
                                            "TSK:Details", , "OBJ:Activity"))

            retActivityMergeFields.Add(New Objects.ObjectMergeField( _
                                            "EventName", _
                                            "Event Name", _
                                            "EventName", _
                                            "TSK:EventName", , "OBJ:Activity"))

            retActivityMergeFields.Add(New Objects.ObjectMergeField( _
                                            "InvitationStatus", _
                                            "Invitation Status", _
                                            "InvitationStatus", _
                                            "TSK:InvitationStatus", , "OBJ:Activity"))

            retActivityMergeFields.Add(New Objects.ObjectMergeField( _
                                            "Location", _
                                            "Location", _
                                            "Location", _
                                            "TSK:Location", , "OBJ:Activity"))

            retActivityMergeFields.Add(New Objects.ObjectMergeField( _
                                            "Organizer", _
                                            "Organizer", _
                                            "Organizer", _
                                            "TSK:Organizer", , "OBJ:Activity"))

            ' PriorityId and PriorityName are separate keys with separate TSK: sources, so the
            ' number and the name of a priority can be merged independently.
            retActivityMergeFields.Add(New Objects.ObjectMergeField( _
                                            "PriorityId", _
                                            "Priority Number", _
                                            "PriorityId", _
                                            "TSK:PriorityId", , "OBJ:Activity"))

            retActivityMergeFields.Add(New Objects.ObjectMergeField( _
                                            "PriorityName", _
                                            "Priority Name", _
                                            "PriorityName", _
                                            "TSK:PriorityName", , "OBJ:Activity"))

            retActivityMergeFields.Add(New Objects.ObjectMergeField( _
                                            "RecurCount", _
                                            "Recurrance Count", _
                                            "RecurCount", _
                                            "TSK:RecurCount", , "OBJ:Activity"))

            retActivityMergeFields.Add(New Objects.ObjectMergeField( _
                                            "RecurEndDate", _
                                            "Recurrance End Date", _
                                            "RecurEndDate", _
                                            "TSK:RecurEndDate", , "OBJ:Activity"))

            retActivityMergeFields.Add(New Objects.ObjectMergeField( _
                                            "Regarding", _
                                            "Regarding", _
                                            "Regarding", _
                                            "TSK:Regarding", , "OBJ:Activity"))

            retActivityMergeFields.Add(New Objects.ObjectMergeField( _
                                            "Resources", _
                                            "Resources", _
                                            "Resources", _
                                            "TSK:Resources", , "OBJ:Activity"))

            retActivityMergeFields.Add(New Objects.ObjectMergeField( _
                                            "ScheduledBy", _
                                            "Scheduled By", _
                                            "ScheduledBy", _
                                            "TSK:ScheduledBy", , "OBJ:Activity"))

            retActivityMergeFields.Add(New Objects.ObjectMergeField( _
                                            "ScheduledFor", _
                                            "Scheduled For", _
                                            "ScheduledFor", _
                                            "TSK:ScheduledFor", , "OBJ:Activity"))

            ' The label adds "Contact" where the key does not. The four keys that follow extend
            ' this key with Company, Email, Phone and PhoneExt.
            retActivityMergeFields.Add(New Objects.ObjectMergeField( _
                                            "ScheduledWith", _
                                            "Scheduled With Contact", _
                                            "ScheduledWith", _
                                            "TSK:ScheduledWith", , "OBJ:Activity"))

            retActivityMergeFields.Add(New Objects.ObjectMergeField( _
                                            "ScheduledWithCompany", _
                                            "Scheduled With Company", _
                                            "ScheduledWithCompany", _
                                            "TSK:ScheduledWithCompany", , "OBJ:Activity"))

            retActivityMergeFields.Add(New Objects.ObjectMergeField( _
                                            "ScheduledWithEmail", _
                                            "Scheduled With Email", _
                                            "ScheduledWithEmail", _
                                            "TSK:ScheduledWithEmail", , "OBJ:Activity"))

            retActivityMergeFields.Add(New Objects.ObjectMergeField( _
                                            "ScheduledWithPhone", _
                                            "Scheduled With Phone", _
                                            "ScheduledWithPhone", _
                                            "TSK:ScheduledWithPhone", , "OBJ:Activity"))

            retActivityMergeFields.Add(New Objects.ObjectMergeField( _
                                            "ScheduledWithPhoneExt", _
                                            "Scheduled With Phone Ext", _
                                            "ScheduledWithPhoneExt", _
                                            "TSK:ScheduledWithPhoneExt", , "OBJ:Activity"))

            ' From here entries are grouped by label prefix ("Date -", "Date and Time -", "Time
            ' -") rather than by key.
            retActivityMergeFields.Add(New Objects.ObjectMergeField( _
                                            "CreateDate", _
                                            "Date - Created", _
                                            "CreateDate", _
                                            "TSK:CreateDate", , "OBJ:Activity"))

            retActivityMergeFields.Add(New Objects.ObjectMergeField( _
                                            "EditDate", _
                                            "Date - Edited", _
                                            "EditDate", _
                                            "TSK:EditDate", , "OBJ:Activity"))

            ' The End entry comes before the Start entry here because its key OccurEndTime sorts
            ' before OccurTime. Going by the labels would give the opposite order.
            retActivityMergeFields.Add(New Objects.ObjectMergeField( _
                                            "OccurEndTime", _
                                            "Date - End", _
                                            "OccurEndTime", _
                                            "TSK:OccurEndTime", , "OBJ:Activity"))

            retActivityMergeFields.Add(New Objects.ObjectMergeField( _
                                            "OccurTime", _
                                            "Date - Start", _
                                            "OccurTime", _
                                            "TSK:OccurTime", , "OBJ:Activity"))

            ' The long and combined date entries reuse TSK:OccurTime or TSK:OccurEndTime as their
            ' fourth argument. Several keys therefore share one source value, and only the first
            ' argument and the label tell them apart.
            retActivityMergeFields.Add(New Objects.ObjectMergeField( _
                                            "OccurTimeLong", _
                                            "Date - Start (long)", _
                                            "OccurTimeLong", _
                                            "TSK:OccurTime", , "OBJ:Activity"))

            ' Each long or combined entry reads the same fourth argument as its plain counterpart.
            ' For example, OccurTime, OccurTimeLong, OccurDateTime and OccurDateTimeLong all name
            ' TSK:OccurTime, so together they give four presentations of one stored start value.
            retActivityMergeFields.Add(New Objects.ObjectMergeField( _
                                            "OccurEndTimeLong", _
                                            "Date - End (long)", _
                                            "OccurEndTimeLong", _
                                            "TSK:OccurEndTime", , "OBJ:Activity"))

            ' The start and end pairs alternate from here on: start, end, start (long), end
            ' (long), all with the "Date and Time -" prefix.
            retActivityMergeFields.Add(New Objects.ObjectMergeField( _
                                            "OccurDateTime", _
                                            "Date and Time - Start", _
                                            "OccurDateTime", _
                                            "TSK:OccurTime", , "OBJ:Activity"))

            retActivityMergeFields.Add(New Objects.ObjectMergeField( _
                                            "OccurDateTimeEndTime", _
                                            "Date and Time - End", _
                                            "OccurDateTimeEndTime", _
                                            "TSK:OccurEndTime", , "OBJ:Activity"))

            retActivityMergeFields.Add(New Objects.ObjectMergeField( _
                                            "OccurDateTimeLong", _
                                            "Date and Time - Start (long)", _
                                            "OccurDateTimeLong", _
                                            "TSK:OccurTime", , "OBJ:Activity"))

            retActivityMergeFields.Add(New Objects.ObjectMergeField( _
                                            "OccurDateTimeEndTimeLong", _
                                            "Date and Time - End (long)", _
                                            "OccurDateTimeEndTimeLong", _
                                            "TSK:OccurEndTime", , "OBJ:Activity"))

            ' StartTime has its own source, TSK:StartTime, not TSK:OccurTime. Its label has no
            ' group prefix, yet it is placed between the "Date and Time" and "Time" groups.
            retActivityMergeFields.Add(New Objects.ObjectMergeField( _
                                            "StartTime", _
                                            "Start Time", _
                                            "StartTime", _
                                            "TSK:StartTime", , "OBJ:Activity"))

            retActivityMergeFields.Add(New Objects.ObjectMergeField( _
                                            "TimeAndDurationString", _
                                            "Time - Date, Time and Duration", _
                                            "TimeAndDurationString", _
                                            "TSK:TimeAndDurationString", , "OBJ:Activity"))


            retActivityMergeFields.Add(New Objects.ObjectMergeField( _
                                            "TimeString", _
                                            "Time - Date and Time", _
                                            "TimeString", _
                                            "TSK:TimeString", , "OBJ:Activity"))

            ' Duration and DurationValue read different sources, TSK:Duration and
            ' TSK:DurationValue, so the label suffix "Value" marks a separate field, not a format
            ' of the same one.
            retActivityMergeFields.Add(New Objects.ObjectMergeField( _
                                            "Duration", _
                                            "Time - Duration", _
                                            "Duration", _
                                            "TSK:Duration", , "OBJ:Activity"))

            retActivityMergeFields.Add(New Objects.ObjectMergeField( _
                                            "DurationValue", _
                                            "Time - DurationValue", _
                                            "DurationValue", _
                                            "TSK:DurationValue", , "OBJ:Activity"))
            ' The ListDisplay keys carry the "Time - End" and "Time - Start" labels. The start of
            ' an activity therefore appears under several distinct keys, each with its own label:
            ' date, long date, date and time, and time.
            retActivityMergeFields.Add(New Objects.ObjectMergeField( _
                                            "ListDisplayOccurEndTime", _
                                            "Time - End", _
                                            "ListDisplayOccurEndTime", _
                                            "TSK:ListDisplayOccurEndTime", , "OBJ:Activity"))

            retActivityMergeFields.Add(New Objects.ObjectMergeField( _
                                            "ListDisplayOccurTime", _
                                            "Time - Start", _
                                            "ListDisplayOccurTime", _
                                            "TSK:ListDisplayOccurTime", , "OBJ:Activity"))

            ' Unlike the other fixed entries, the fourth argument here has no TSK: prefix.
            retActivityMergeFields.Add(New Objects.ObjectMergeField( _
                                            "TypeName", _
                                            "Type", _
                                            "TypeName", _
                                            "TypeName", , "OBJ:Activity"))


            Dim listAlarm As String = String.Empty 'Alarm
            Dim selectCommand As String = String.Empty
            ' The table assigned here is replaced by the result of ACTData.GetDataTable below.
            ' Only that returned table is read by the loop.
            retActivityTable = New DataTable("ACT_COLUMNS")
            selectCommand = String.Empty

            ' The filter value is the shared constant, so nothing from the caller enters the SQL.
            ' Rows come sorted by DISPLAYNAME, which sets the order of the appended fields.
            selectCommand = "SELECT  * FROM      ACT_COLUMNS WHERE     (PROVIDER_VIEWNAME = '" & GALLANEX_EXTENDED_ACTIVITY & "') " _
            & "ORDER BY DISPLAYNAME "

            ' ConnectString is passed through unchanged, and this is the only place the method
            ' uses it. The third argument gives the name for the returned table. If the call
            ' returns Nothing, the Rows access below throws, and the Catch passes the exception
            ' on.
            retActivityTable = ACTData.GetDataTable(ConnectString, selectCommand, "ACT_COLUMNS")
            ' An empty result is not an error here; only the fixed entries are returned.
            ' CustomSubEntity throws in the same case.
            If retActivityTable.Rows.Count = 0 Then

            End If
            ' Rows are processed in the query's DISPLAYNAME order, so every extended field is
            ' appended after all 41 fixed entries. There is no duplicate check: two rows with the
            ' same PHYSICAL_COLUMN yield two entries with the same first argument.
            For Each dr As DataRow In retActivityTable.Rows
                ' Rows without a PHYSICAL_COLUMN are skipped entirely.
                If dr("PHYSICAL_COLUMN") IsNot System.DBNull.Value Then
                    Dim sPhysicalColumn As String = Nothing
                    Dim FieldName As String = Nothing
                    Dim DisplayName As String = Nothing
                    ' The explicit "= Nothing" matters for all four locals. In VB a local declared
                    ' inside a loop without an initializer keeps its value from the previous pass,
                    ' so FunctionName would otherwise carry one row's FUNCTIONCOLUMN into a later
                    ' row where that column is DBNull.
                    Dim FunctionName As String = Nothing
                    ' Keeps the text after the first dot, e.g. "X.REGION" gives "REGION". With no
                    ' dot, IndexOf returns -1, so Substring(0) keeps the whole value.
                    sPhysicalColumn = dr("PHYSICAL_COLUMN").ToString.Substring(dr("PHYSICAL_COLUMN").ToString.IndexOf(".") + 1)

                    ' Renames the three user-name columns on an exact match, e.g.
                    ' "X.EDITUSERID_NAME" becomes "EDITUSERNAME". Other names pass through
                    ' unchanged.
                    Select Case sPhysicalColumn
                        ' Matching uses the text after the first dot, so "A.CREATEUSERID_NAME" and
                        ' a bare "CREATEUSERID_NAME" both reach this case. A value that only
                        ' contains the name, such as "CREATEUSERID_NAME2", does not.
                        Case "CREATEUSERID_NAME"
                            sPhysicalColumn = "CREATEUSERNAME"
                        ' This mapping produces "MANAGERUSERNAME", with "MANAGER", while the other
                        ' two cases simply drop "ID_" from the name.
                        Case "MANAGEUSERID_NAME"
                            sPhysicalColumn = "MANAGERUSERNAME"
                        Case "EDITUSERID_NAME"
                            sPhysicalColumn = "EDITUSERNAME"
                    End Select

                    ' CStr of a DBNull DISPLAYNAME throws InvalidCastException, which aborts the
                    ' whole list.
                    DisplayName = CStr(dr("DISPLAYNAME"))
                    ' The field name is the display name, not the column name.
                    FieldName = CStr(dr("DISPLAYNAME"))
                    ' When FUNCTIONCOLUMN is DBNull, FunctionName stays Nothing and is still
                    ' passed as the fifth argument. The fixed entries leave that optional argument
                    ' out altogether.
                    If Not IsDBNull(dr("FUNCTIONCOLUMN")) Then FunctionName = CStr(dr("FUNCTIONCOLUMN"))
                    ' Both branches place sPhysicalColumn first and third, mirroring how the fixed
                    ' entries repeat their key. The display name goes fourth, where the fixed
                    ' entries put their TSK: source.
                    If lShowColumnNames Then
                        ' Label example: "Region [TOOLKITEXTENDED_ACTV.REGION]". The last argument
                        ' marks the field with the extended view name rather than "OBJ:Activity".
                        retActivityMergeFields.Add(New Objects.ObjectMergeField(sPhysicalColumn, DisplayName & " [" & GALLANEX_EXTENDED_ACTIVITY & "." & sPhysicalColumn & "]", sPhysicalColumn, FieldName, FunctionName, GALLANEX_EXTENDED_ACTIVITY))
                    Else
                        ' Without column names in the label, two rows that share a DISPLAYNAME
                        ' produce identical labels. They can then be told apart only by their
                        ' first argument.
                        retActivityMergeFields.Add(New Objects.ObjectMergeField(sPhysicalColumn, DisplayName, sPhysicalColumn, FieldName, FunctionName, GALLANEX_EXTENDED_ACTIVITY))
                    End If

                End If
            Next
            ' The list holds the 41 fixed entries followed by one entry per row whose
            ' PHYSICAL_COLUMN is not DBNull. For example, five rows with one null PHYSICAL_COLUMN
            ' give 41 + 4 = 45 entries.
            Return retActivityMergeFields

        Catch ex As Exception
            ' Any failure, including a connection or query error, goes to the caller; no partial
            ' list is returned.
            Throw ex
        End Try
    End Function

End Class
