''' <summary>
''' Builds the activity merge-field list in two stages. A fixed set of built-in activity properties
''' tagged "OBJ:Activity" comes first. One field is then appended for each column-catalog row of the
''' extended activity view that has a physical column, in display-name order. The catalog column
''' name is trimmed up to its first dot and three user-name columns are renamed. lShowColumnNames
''' only changes the visible label, and any query error is rethrown to the caller.
''' </summary>
Public Class Activities

    Public Shared Function GetActivityMergeFields(ByVal lShowColumnNames As Boolean, ByVal ConnectString As String, ByVal addCUST As Boolean) As ArrayList

        Try
            Dim allFields As New ArrayList

            ' Built-in fields pass Nothing as the function column and "OBJ:Activity" as the last
            ' argument. Catalog fields below pass the view name in that last position instead.
            allFields.Add(New Objects.ObjectMergeField("AccessorName", "Accessor Name", "AccessorName", "AccessorName", Nothing, "OBJ:Activity"))
            allFields.Add(New Objects.ObjectMergeField("ActivityContacts", "Activity Contacts", "ActivityContacts", "ActivityContacts", Nothing, "OBJ:Activity"))
            allFields.Add(New Objects.ObjectMergeField("AlarmDue", "Alarm Due", "AlarmDue", "AlarmDue", Nothing, "OBJ:Activity"))
            allFields.Add(New Objects.ObjectMergeField("AssociatedWith", "Associated With", "AssociatedWith", "AssociatedWith", Nothing, "OBJ:Activity"))
            allFields.Add(New Objects.ObjectMergeField("ContactCount", "Activity Contacts Count", "ContactCount", "ContactCount", Nothing, "OBJ:Activity"))
            allFields.Add(New Objects.ObjectMergeField("Details", "Details", "Details", "Details", Nothing, "OBJ:Activity"))
            allFields.Add(New Objects.ObjectMergeField("EventName", "Event Name", "EventName", "EventName", Nothing, "OBJ:Activity"))
            allFields.Add(New Objects.ObjectMergeField("InvitationStatus", "Invitation Status", "InvitationStatus", "InvitationStatus", Nothing, "OBJ:Activity"))
            allFields.Add(New Objects.ObjectMergeField("Location", "Location", "Location", "Location", Nothing, "OBJ:Activity"))
            allFields.Add(New Objects.ObjectMergeField("Organizer", "Organizer", "Organizer", "Organizer", Nothing, "OBJ:Activity"))
            allFields.Add(New Objects.ObjectMergeField("PriorityId", "Priority Number", "PriorityId", "PriorityId", Nothing, "OBJ:Activity"))
            allFields.Add(New Objects.ObjectMergeField("PriorityName", "Priority Name", "PriorityName", "PriorityName", Nothing, "OBJ:Activity"))
            allFields.Add(New Objects.ObjectMergeField("RecurCount", "Recurrance Count", "RecurCount", "RecurCount", Nothing, "OBJ:Activity"))
            allFields.Add(New Objects.ObjectMergeField("RecurEndDate", "Recurrance End Date", "RecurEndDate", "RecurEndDate", Nothing, "OBJ:Activity"))
            allFields.Add(New Objects.ObjectMergeField("Regarding", "Regarding", "Regarding", "Regarding", Nothing, "OBJ:Activity"))
            allFields.Add(New Objects.ObjectMergeField("Resources", "Resources", "Resources", "Resources", Nothing, "OBJ:Activity"))
            allFields.Add(New Objects.ObjectMergeField("ScheduledBy", "Scheduled By", "ScheduledBy", "ScheduledBy", Nothing, "OBJ:Activity"))
            allFields.Add(New Objects.ObjectMergeField("ScheduledFor", "Scheduled For", "ScheduledFor", "ScheduledFor", Nothing, "OBJ:Activity"))
            allFields.Add(New Objects.ObjectMergeField("ScheduledWith", "Scheduled With Contact", "ScheduledWith", "ScheduledWith", Nothing, "OBJ:Activity"))
            allFields.Add(New Objects.ObjectMergeField("ScheduledWithCompany", "Scheduled With Company", "ScheduledWithCompany", "ScheduledWithCompany", Nothing, "OBJ:Activity"))
            allFields.Add(New Objects.ObjectMergeField("ScheduledWithEmail", "Scheduled With Email", "ScheduledWithEmail", "ScheduledWithEmail", Nothing, "OBJ:Activity"))
            allFields.Add(New Objects.ObjectMergeField("ScheduledWithPhone", "Scheduled With Phone", "ScheduledWithPhone", "ScheduledWithPhone", Nothing, "OBJ:Activity"))
            allFields.Add(New Objects.ObjectMergeField("ScheduledWithPhoneExt", "Scheduled With Phone Ext", "ScheduledWithPhoneExt", "ScheduledWithPhoneExt", Nothing, "OBJ:Activity"))

            ' From here on, the fourth argument repeats the readable label instead of the property
            ' name; for example, CreateDate gets "Date - Created" in both places. DurationValue is
            ' the one variation, showing "Time - DurationValue" but carrying "Duration Value" as
            ' its fourth argument.
            allFields.Add(New Objects.ObjectMergeField("CreateDate", "Date - Created", "CreateDate", "Date - Created", Nothing, "OBJ:Activity"))
            allFields.Add(New Objects.ObjectMergeField("EditDate", "Date - Edited", "EditDate", "Date - Edited", Nothing, "OBJ:Activity"))
            allFields.Add(New Objects.ObjectMergeField("OccurEndTime", "Date - End", "OccurEndTime", "Date - End", Nothing, "OBJ:Activity"))
            allFields.Add(New Objects.ObjectMergeField("OccurTime", "Date - Start", "OccurTime", "Date - Start", Nothing, "OBJ:Activity"))
            allFields.Add(New Objects.ObjectMergeField("OccurTimeLong", "Date - Start (long)", "OccurTimeLong", "Date - Start (long)", Nothing, "OBJ:Activity"))
            allFields.Add(New Objects.ObjectMergeField("OccurEndTimeLong", "Date - End (long)", "OccurEndTimeLong", "Date - End (long)", Nothing, "OBJ:Activity"))
            allFields.Add(New Objects.ObjectMergeField("OccurDateTime", "Date and Time - Start", "OccurDateTime", "Date and Time - Start", Nothing, "OBJ:Activity"))
            allFields.Add(New Objects.ObjectMergeField("OccurDateTimeEndTime", "Date and Time - End", "OccurDateTimeEndTime", "Date and Time - End", Nothing, "OBJ:Activity"))
            allFields.Add(New Objects.ObjectMergeField("OccurDateTimeLong", "Date and Time - Start (long)", "OccurDateTimeLong", "Date and Time - Start (long)", Nothing, "OBJ:Activity"))
            allFields.Add(New Objects.ObjectMergeField("OccurDateTimeEndTimeLong", "Date and Time - End (long)", "OccurDateTimeEndTimeLong", "Date and Time - End (long)", Nothing, "OBJ:Activity"))
            allFields.Add(New Objects.ObjectMergeField("StartTime", "Start Time", "StartTime", "Start Time", Nothing, "OBJ:Activity"))
            allFields.Add(New Objects.ObjectMergeField("TimeAndDurationString", "Time State - Time End, Duration", "TimeAndDurationString", "Time State - Time End, Duration", Nothing, "OBJ:Activity"))
            allFields.Add(New Objects.ObjectMergeField("TimeString", "Time State - Time End", "TimeString", "Time State - Time End", Nothing, "OBJ:Activity"))
            allFields.Add(New Objects.ObjectMergeField("Duration", "Time - Duration", "Duration", "Time - Duration", Nothing, "OBJ:Activity"))
            allFields.Add(New Objects.ObjectMergeField("DurationValue", "Time - DurationValue", "DurationValue", "Duration Value", Nothing, "OBJ:Activity"))
            allFields.Add(New Objects.ObjectMergeField("ListDisplayOccurEndTime", "Time - End", "ListDisplayOccurEndTime", "Time - End", Nothing, "OBJ:Activity"))
            allFields.Add(New Objects.ObjectMergeField("ListDisplayOccurTime", "Time - Start", "ListDisplayOccurTime", "Time - Start", Nothing, "OBJ:Activity"))
            ' This is the 41st built-in field (23 above the blank line, 18 below), so built-ins
            ' always fill indices 0 to 40 and catalog fields start at index 41.
            allFields.Add(New Objects.ObjectMergeField("TypeName", "Type", "TypeName", "TypeName", Nothing, "OBJ:Activity"))


            Dim colName As String = String.Empty
            ' This initial table is only a placeholder; it is replaced by the table that
            ' GetDataTable returns.
            Dim dsACTTable As New DataTable("ACT_COLUMNS")
            Dim selectCmd As String = String.Empty

            ' This view name must match ACTData.GALLANEX_EXTENDED_ACTIVITY and the entity name used
            ' below. Changing one place without the others splits the query from the fields it
            ' produces.
            selectCmd = "SELECT  * " & _
                        "FROM      ACT_COLUMNS " & _
                        "WHERE     (PROVIDER_VIEWNAME = 'TOOLKITEXTENDED_ACTV') " & _
                        "ORDER BY DISPLAYNAME "

            ' ORDER BY DISPLAYNAME means catalog fields are appended in the database's sort order
            ' of their labels, not by physical column.
            dsACTTable = ACTData.GetDataTable(ConnectString, selectCmd, "ACT_COLUMNS")


            ' With no catalog rows nothing is thrown, and the result holds only the 41 built-in
            ' fields. CustomSubEntity raises an error in the same situation.
            If dsACTTable.Rows.Count = 0 Then
            End If
            For Each dr As DataRow In dsACTTable.Rows
                ' Catalog rows whose PHYSICAL_COLUMN is DBNull contribute no field at all.
                If Not (dr("PHYSICAL_COLUMN") Is System.DBNull.Value) Then
                    ' Keeps the text after the first dot: "V.COL1" gives IndexOf 1, so
                    ' Substring(2) returns "COL1". With no dot, IndexOf returns -1, so
                    ' Substring(0) keeps the whole value. "A.B.C" becomes "B.C".
                    colName = dr("PHYSICAL_COLUMN").ToString.Substring(dr("PHYSICAL_COLUMN").ToString.IndexOf(".") + 1)
                    ' The renames match against the already-trimmed name, so the view prefix must
                    ' be gone first. MANAGEUSERID_NAME maps to MANAGERUSERNAME, with the extra R,
                    ' exactly as written.
                    Select Case colName
                        Case "CREATEUSERID_NAME"
                            colName = "CREATEUSERNAME"
                        Case "MANAGEUSERID_NAME"
                            colName = "MANAGERUSERNAME"
                        Case "EDITUSERID_NAME"
                            colName = "EDITUSERNAME"
                    End Select

                    Dim displayName As String = dr("DISPLAYNAME")
                    Dim preTextLabel As String = dr("DISPLAYNAME")
                    ' A DBNull DISPLAYNAME makes the String conversion throw, so every row with a
                    ' physical column needs it filled.
                    Dim functionColumn As String = Nothing
                    ' A DBNull FUNCTIONCOLUMN leaves Nothing, the same value the built-in fields
                    ' pass.
                    If Not IsDBNull(dr("FUNCTIONCOLUMN")) Then functionColumn = dr("FUNCTIONCOLUMN")
                    If lShowColumnNames Then
                        ' A label of "Regarding" with column "REGARDING" is shown as "Regarding
                        ' [TOOLKITEXTENDED_ACTV.REGARDING]". The pre-text label keeps the bare
                        ' "Regarding".
                        allFields.Add(New Objects.ObjectMergeField(colName, displayName & " [" & "TOOLKITEXTENDED_ACTV" & "." & colName & "]", colName, preTextLabel, functionColumn, "TOOLKITEXTENDED_ACTV"))
                    Else
                        allFields.Add(New Objects.ObjectMergeField(colName, displayName, colName, preTextLabel, functionColumn, "TOOLKITEXTENDED_ACTV"))

                    End If
                End If
            Next

            Return allFields

        Catch ex As Exception
            Throw ex

        End Try

    End Function

End Class
