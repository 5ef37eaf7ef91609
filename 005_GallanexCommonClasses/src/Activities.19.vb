' Builds grid columns and merge-field lists for activity data. Two shared subs add columns to a
' Janus GridEX. One uses a fixed list of ACTIVITY fields plus the default-layout columns. The
' other uses the field descriptors that the host ActFramework reports for activities. A shared
' function returns an ArrayList of ObjectMergeField entries: a fixed set of activity fields, then
' every field of the extended activity custom entity that has a display name. The methods share no
' state and can be called in any order, and each passes any exception back to its caller.
Imports System.Data.SqlClient
Imports Act.Framework
Imports Act.Framework.Database
Imports Act.Framework.ComponentModel
Imports Gallanex.Common.GridEx.GridExFunctions
Imports Act.Framework.Data
Imports Janus.Windows.GridEX
Imports Act.Framework.MutableEntities
Imports Act.Framework.ActivitiesModelEntities
Imports Gallanex.Common.Utilities.Database
Imports Gallanex.Common.Classes.Objects
Imports Gallanex.Common.Classes.Filters
Imports Gallanex.Common.Classes.ExceptionCustom
Imports Act.Framework.CustomEntities
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Data

Partial Public Class Activities

#Region "Code"

#Region "Grid Setup"

    '-----------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Setup Columns for selection
    ''' </summary>
    '-----------------------------------------------------------------------------------------------
    Public Shared Sub AddColumnsFromSQLTable(ByVal HostFramework As ActFramework, ByVal GridEx As Janus.Windows.GridEX.GridEX, ByVal lVisible As Boolean)

        ' The Catch rethrows with a bare Throw, so callers get the original exception and stack
        ' trace. Columns already added before a failure stay in the grid, because nothing is
        ' rolled back.
        Try

            Dim bVisible As Boolean = True

            ' The default-layout columns are added first, with the same visibility flag, so they
            ' exist before any ACTIVITY column is created.
            AddColumnsForDefaultLayout(HostFramework, GridEx, lVisible)
            ' Each call passes a data type, the table name ACTIVITY, the field name twice more and
            ' a caption. Only ActivityId, Alarmed, AttachmentFile, HasAttachment, Private,
            ' Recurring and Recurringspec follow lVisible. Every other column is passed False and
            ' is created hidden whatever the caller asks for.
            GridExColumnCreate(GridEx, FieldDataType.Integer, "ACTIVITY", "ActivityId", "ActivityId", "ActivityId", lVisible)
            GridExColumnCreate(GridEx, FieldDataType.Integer, "ACTIVITY", "AlarmDue", "AlarmDue", "AlarmDue", False)
            GridExColumnCreate(GridEx, FieldDataType.Boolean, "ACTIVITY", "Alarmed", "Alarmed", "Alarmed", lVisible)
            GridExColumnCreate(GridEx, FieldDataType.Money, "ACTIVITY", "ContactCount", "ContactCount", "ContactCount", False)
            GridExColumnCreate(GridEx, FieldDataType.Date, "ACTIVITY", "CreateDate", "CreateDate", "CreateDate", False)
            GridExColumnCreate(GridEx, FieldDataType.Integer, "ACTIVITY", "DurationDaysUp", "DurationDaysUp", "DurationDaysUp", False)
            GridExColumnCreate(GridEx, FieldDataType.Money, "ACTIVITY", "DurationValue", "DurationValue", "DurationValue", False)
            GridExColumnCreate(GridEx, FieldDataType.Money, "ACTIVITY", "DurationValueHours", "DurationValueHours", "DurationValueHours", False)
            GridExColumnCreate(GridEx, FieldDataType.Date, "ACTIVITY", "EditDate", "EditDate", "EditDate", False)
            GridExColumnCreate(GridEx, FieldDataType.Time, "ACTIVITY", "EndTime", "EndTime", "EndTime", False)
            ' The column is created with an Integer type here and then changed to an image column
            ' below, so the creation and the type change must stay in this order.
            GridExColumnCreate(GridEx, FieldDataType.Integer, "ACTIVITY", "AttachmentFile", "AttachmentFile", "AttachmentFile", lVisible)

            ' Update the column type so that the Attachment File name is hidden
            If Not GridEx.RootTable.Columns("ACTIVITY AttachmentFile") Is Nothing Then
                ' The lookup key joins the table name and field name with a space. If no column
                ' has that key, the If skips the change instead of throwing on a missing column.
                GridEx.RootTable.Columns("ACTIVITY AttachmentFile").ColumnType = ColumnType.Image
            End If

            ' The caption Attachment differs from the field name HasAttachment, so the header
            ' shows the shorter text while the column is still found by its field name.
            GridExColumnCreate(GridEx, FieldDataType.Boolean, "ACTIVITY", "HasAttachment", "HasAttachment", "Attachment", lVisible)
            GridExColumnCreate(GridEx, FieldDataType.Integer, "ACTIVITY", "InvitationStatus", "InvitationStatus", "InvitationStatus", False)
            GridExColumnCreate(GridEx, FieldDataType.Boolean, "ACTIVITY", "IsInvitationAcknowledged", "IsInvitationAcknowledged", "InvitationAcknowledged", False)
            GridExColumnCreate(GridEx, FieldDataType.Boolean, "ACTIVITY", "IsTimeless", "IsTimeless", "IsTimeless", False)
            GridExColumnCreate(GridEx, FieldDataType.Money, "ACTIVITY", "LeadMinutes", "LeadMinutes", "LeadMinutes", False)
            GridExColumnCreate(GridEx, FieldDataType.Time, "ACTIVITY", "OccurTime", "OccurTime", "OccurTime", False)
            GridExColumnCreate(GridEx, FieldDataType.Time, "ACTIVITY", "LocalTime", "LocalTime", "LocalTime", False)
            GridExColumnCreate(GridEx, FieldDataType.Time, "ACTIVITY", "OccurEndTime", "OccurEndTime", "OccurEndTime", False)
            GridExColumnCreate(GridEx, FieldDataType.Integer, "ACTIVITY", "Organizer", "Organizer", "Organizer", False)
            GridExColumnCreate(GridEx, FieldDataType.ExtendedMemo, "ACTIVITY", "OriginalTime", "OriginalTime", "OriginalTime", False)
            GridExColumnCreate(GridEx, FieldDataType.Money, "ACTIVITY", "PrioritySortId", "PrioritySortId", "PrioritySortId", False)
            GridExColumnCreate(GridEx, FieldDataType.Enum, "ACTIVITY", "Private", "Private", "Private", lVisible)
            GridExColumnCreate(GridEx, FieldDataType.Integer, "ACTIVITY", "Resources", "Resources", "Resources", False)
            GridExColumnCreate(GridEx, FieldDataType.Boolean, "ACTIVITY", "Recurring", "Recurring", "Recurring", lVisible)
            ' This is the one fixed column whose caption adds words to its field name:
            ' Recurringspec is shown as Recurring Specification.
            GridExColumnCreate(GridEx, FieldDataType.Integer, "ACTIVITY", "Recurringspec", "Recurringspec", "Recurring Specification", lVisible)
            GridExColumnCreate(GridEx, FieldDataType.Integer, "ACTIVITY", "ScheduledBy", "ScheduledBy", "ScheduledBy", False)
            GridExColumnCreate(GridEx, FieldDataType.Integer, "ACTIVITY", "ScheduledFor", "ScheduledFor", "ScheduledFor", False)
            GridExColumnCreate(GridEx, FieldDataType.Integer, "ACTIVITY", "ScheduledWithCompany", "ScheduledWithCompany", "ScheduledWithCompany", False)
            GridExColumnCreate(GridEx, FieldDataType.Integer, "ACTIVITY", "ScheduledWithEmail", "ScheduledWithEmail", "ScheduledWithEmail", False)
            GridExColumnCreate(GridEx, FieldDataType.Integer, "ACTIVITY", "ScheduledWithPhone", "ScheduledWithPhone", "ScheduledWithPhone", False)
            GridExColumnCreate(GridEx, FieldDataType.Integer, "ACTIVITY", "ScheduledWithPhoneExt", "ScheduledWithPhoneExt", "ScheduledWithPhoneExt", False)
            GridExColumnCreate(GridEx, FieldDataType.Time, "ACTIVITY", "StartTime", "StartTime", "StartTime", False)
            GridExColumnCreate(GridEx, FieldDataType.Money, "ACTIVITY", "StartTimeWeek", "StartTimeWeek", "StartTimeWeek", False)
            GridExColumnCreate(GridEx, FieldDataType.Money, "ACTIVITY", "StartTimeMonth", "StartTimeMonth", "StartTimeMonth", False)
            GridExColumnCreate(GridEx, FieldDataType.Integer, "ACTIVITY", "TimeAndDurationString", "TimeAndDurationString", "TimeAndDurationString", False)
            GridExColumnCreate(GridEx, FieldDataType.Integer, "ACTIVITY", "TimeString", "TimeString", "TimeString", False)


        Catch ex As Exception
            Throw
        End Try

    End Sub

    '-----------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Setup Columns for selection
    ''' </summary>
    '-----------------------------------------------------------------------------------------------
    Public Shared Sub AddColumnsFromFieldDescriptors(ByVal HostFramework As ActFramework, ByVal GridEx As Janus.Windows.GridEX.GridEX, ByVal lVisible As Boolean)

        ' As above, the bare Throw passes any failure to the caller unchanged, and columns added
        ' before it remain.
        Try

            ' The ACTIVITYID column is always created hidden, whatever lVisible says. It is
            ' created before the descriptor loop, so it exists even when the framework reports no
            ' descriptors.
            GridExColumnCreate(GridEx, FieldDataType.Integer, "ACTIVITY", "ACTIVITYID", "ACTIVITYID", "ACTIVITYID", False)

            ' Get all the activity columns
            Dim ActEntityFieldDescriptors As DBFieldDescriptor()
            ' The descriptors come from the host framework at run time, so the set of columns
            ' depends on the connected database's activity fields rather than on a list kept in
            ' this code.
            ActEntityFieldDescriptors = HostFramework.Activities.GetFieldDescriptors()
            For Each fd As DBFieldDescriptor In ActEntityFieldDescriptors
                ' The display name is used for the field name, the second name and the caption,
                ' and each descriptor's own ACTFieldType sets the column type. A descriptor whose
                ' display name is ActivityId therefore gives a column with that caption and
                ' visibility lVisible, separate from the hidden ACTIVITYID column added above.
                GridExColumnCreate(GridEx, fd.ACTFieldType, "ACTIVITY", fd.DisplayName, fd.DisplayName, fd.DisplayName, lVisible)
            Next

        Catch ex As Exception
            Throw
        End Try

    End Sub

#End Region


    ''' <summary>
    ''' Returns a new ArrayList on each call, holding the fixed activity fields in the order
    ''' written, then the extended fields. ACTFM is used only to look up the extended activity
    ''' custom entity, so a framework without that entity makes the whole call fail instead of
    ''' returning a partial list.
    ''' </summary>
    Public Shared Function GetActivityMergeFields(ByVal ACTFM As ActFramework) As ArrayList
        Try


            ' For each fixed field, the first and third arguments repeat the field name and the
            ' second is a readable label. The fourth is a TSK: reference, the fifth is Nothing,
            ' and the last is OBJ:Activity.
            Dim ActivityFields As New ArrayList


            ActivityFields.Add(New ObjectMergeField("AccessorName", "Accessor Name", "AccessorName", "TSK:AccessorName", Nothing, "OBJ:Activity"))
            ActivityFields.Add(New ObjectMergeField("ActivityContacts", "Activity Contacts", "ActivityContacts", "TSK:ActivityContacts", Nothing, "OBJ:Activity"))
            ActivityFields.Add(New ObjectMergeField("AlarmDue", "Alarm Due", "AlarmDue", "TSK:AlarmDue", Nothing, "OBJ:Activity"))
            ActivityFields.Add(New ObjectMergeField("AssociatedWith", "Associated With", "AssociatedWith", "TSK:AssociatedWith", Nothing, "OBJ:Activity"))
            ActivityFields.Add(New ObjectMergeField("ContactCount", "Activity Contacts Count", "ContactCount", "TSK:ContactCount", Nothing, "OBJ:Activity"))
            ActivityFields.Add(New ObjectMergeField("Details", "Details", "Details", "TSK:Details", Nothing, "OBJ:Activity"))
            ActivityFields.Add(New ObjectMergeField("EventName", "Event Name", "EventName", "TSK:EventName", Nothing, "OBJ:Activity"))
            ActivityFields.Add(New ObjectMergeField("InvitationStatus", "Invitation Status", "InvitationStatus", "TSK:InvitationStatus", Nothing, "OBJ:Activity"))
            ActivityFields.Add(New ObjectMergeField("Location", "Location", "Location", "TSK:Location", Nothing, "OBJ:Activity"))
            ActivityFields.Add(New ObjectMergeField("Organizer", "Organizer", "Organizer", "TSK:Organizer", Nothing, "OBJ:Activity"))
            ActivityFields.Add(New ObjectMergeField("PriorityId", "Priority Number", "PriorityId", "TSK:PriorityId", Nothing, "OBJ:Activity"))
            ActivityFields.Add(New ObjectMergeField("PriorityName", "Priority Name", "PriorityName", "TSK:PriorityName", Nothing, "OBJ:Activity"))
            ActivityFields.Add(New ObjectMergeField("RecurCount", "Recurrance Count", "RecurCount", "TSK:RecurCount", Nothing, "OBJ:Activity"))
            ActivityFields.Add(New ObjectMergeField("RecurEndDate", "Recurrance End Date", "RecurEndDate", "TSK:RecurEndDate", Nothing, "OBJ:Activity"))
            ActivityFields.Add(New ObjectMergeField("Regarding", "Regarding", "Regarding", "TSK:Regarding", Nothing, "OBJ:Activity"))
            ActivityFields.Add(New ObjectMergeField("Resources", "Resources", "Resources", "TSK:Resources", Nothing, "OBJ:Activity"))
            ActivityFields.Add(New ObjectMergeField("ScheduledBy", "Scheduled By", "ScheduledBy", "TSK:ScheduledBy", Nothing, "OBJ:Activity"))
            ActivityFields.Add(New ObjectMergeField("ScheduledFor", "Scheduled For", "ScheduledFor", "TSK:ScheduledFor", Nothing, "OBJ:Activity"))
            ActivityFields.Add(New ObjectMergeField("ScheduledWith", "Scheduled With Contact", "ScheduledWith", "TSK:ScheduledWith", Nothing, "OBJ:Activity"))
            ActivityFields.Add(New ObjectMergeField("ScheduledWithCompany", "Scheduled With Company", "ScheduledWithCompany", "TSK:ScheduledWithCompany", Nothing, "OBJ:Activity"))
            ActivityFields.Add(New ObjectMergeField("ScheduledWithEmail", "Scheduled With Email", "ScheduledWithEmail", "TSK:ScheduledWithEmail", Nothing, "OBJ:Activity"))
            ActivityFields.Add(New ObjectMergeField("ScheduledWithPhone", "Scheduled With Phone", "ScheduledWithPhone", "TSK:ScheduledWithPhone", Nothing, "OBJ:Activity"))
            ActivityFields.Add(New ObjectMergeField("ScheduledWithPhoneExt", "Scheduled With Phone Ext", "ScheduledWithPhoneExt", "TSK:ScheduledWithPhoneExt", Nothing, "OBJ:Activity"))

            ' Add Time related date fields
            ActivityFields.Add(New ObjectMergeField("CreateDate", "Date - Created", "CreateDate", "TSK:CreateDate", Nothing, "OBJ:Activity"))
            ActivityFields.Add(New ObjectMergeField("EditDate", "Date - Edited", "EditDate", "TSK:EditDate", Nothing, "OBJ:Activity"))
            ActivityFields.Add(New ObjectMergeField("OccurEndTime", "Date - End", "OccurEndTime", "TSK:OccurEndTime", Nothing, "OBJ:Activity"))
            ActivityFields.Add(New ObjectMergeField("OccurTime", "Date - Start", "OccurTime", "TSK:OccurTime", Nothing, "OBJ:Activity"))
            ' The long, date-and-time and long date-and-time entries reuse TSK:OccurTime or
            ' TSK:OccurEndTime as their reference. For example, OccurTime, OccurTimeLong,
            ' OccurDateTime and OccurDateTimeLong all carry TSK:OccurTime and differ only in their
            ' name and label.
            ActivityFields.Add(New ObjectMergeField("OccurTimeLong", "Date - Start (long)", "OccurTimeLong", "TSK:OccurTime", Nothing, "OBJ:Activity"))
            ActivityFields.Add(New ObjectMergeField("OccurEndTimeLong", "Date - End (long)", "OccurEndTimeLong", "TSK:OccurEndTime", Nothing, "OBJ:Activity"))
            ActivityFields.Add(New ObjectMergeField("OccurDateTime", "Date and Time - Start", "OccurDateTime", "TSK:OccurTime", Nothing, "OBJ:Activity"))
            ActivityFields.Add(New ObjectMergeField("OccurDateTimeEndTime", "Date and Time - End", "OccurDateTimeEndTime", "TSK:OccurEndTime", Nothing, "OBJ:Activity"))
            ActivityFields.Add(New ObjectMergeField("OccurDateTimeLong", "Date and Time - Start (long)", "OccurDateTimeLong", "TSK:OccurTime", Nothing, "OBJ:Activity"))
            ActivityFields.Add(New ObjectMergeField("OccurDateTimeEndTimeLong", "Date and Time - End (long)", "OccurDateTimeEndTimeLong", "TSK:OccurEndTime", Nothing, "OBJ:Activity"))




            ' The Time and Duration entries get the label prefix Time -, just as the entries above
            ' get Date - or Date and Time -, so related fields share a common label start.
            ActivityFields.Add(New ObjectMergeField("StartTime", "Start Time", "StartTime", "TSK:StartTime", Nothing, "OBJ:Activity"))
            ActivityFields.Add(New ObjectMergeField("TimeAndDurationString", "Time - Date, Time and Duration", "TimeAndDurationString", "TSK:TimeAndDurationString", Nothing, "OBJ:Activity"))
            ActivityFields.Add(New ObjectMergeField("TimeString", "Time - Date and Time", "TimeString", "TSK:TimeString", Nothing, "OBJ:Activity"))
            ActivityFields.Add(New ObjectMergeField("Duration", "Time - Duration", "Duration", "TSK:Duration", Nothing, "OBJ:Activity"))
            ActivityFields.Add(New ObjectMergeField("DurationValue", "Time - DurationValue", "DurationValue", "TSK:DurationValue", Nothing, "OBJ:Activity"))
            ActivityFields.Add(New ObjectMergeField("DurationValueHours", "Time - DurationValueHours", "DurationValueHours", "TSK:DurationValueHours", Nothing, "OBJ:Activity"))

            ' Other
            ActivityFields.Add(New ObjectMergeField("TypeName", "Type", "TypeName", "TypeName", Nothing, "OBJ:Activity"))

            ' Add the extended activity fields
            Dim osCustomEntity As CustomEntityDescriptor = ACTFM.CustomEntities.GetCustomEntityDescriptor(ACTData.GALLANEX_EXTENDED_ACTIVITY)
            ' A missing descriptor raises ACTEntityDescriptorIsNull with the entity name appended,
            ' so the caller can see which name was looked up.
            If osCustomEntity Is Nothing Then
                Throw New ACTEntityDescriptorIsNull("Entity name was not found:" & ACTData.GALLANEX_EXTENDED_ACTIVITY)
            End If
            ' The manager is requested as a CustomSubEntityManager of CustomSubEntityGallanex for
            ' the descriptor found above. If none comes back, the method raises
            ' ACTEntityManagerIsNull instead of failing later on a null reference.
            Dim osCustomEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = ACTFM.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(osCustomEntity)
            If osCustomEntityManager Is Nothing Then
                Throw New ACTEntityManagerIsNull("Entity manager was not found:" & ACTData.GALLANEX_EXTENDED_ACTIVITY)
            End If

            ' These descriptors describe the custom entity's own columns, separate from the
            ' built-in activity fields listed above.
            Dim osEntityFieldDescriptors As CustomEntityFieldDescriptor() = osCustomEntityManager.GetCustomEntityFieldDescriptors()

            For Each osEntityFieldDescriptor As CustomEntityFieldDescriptor In osEntityFieldDescriptors

                ' Add fields that have a display name
                If Not osEntityFieldDescriptor.DisplayName Is Nothing Then
                    ' Unlike the fixed entries, the column name is used as both the key and the
                    ' name. The display name serves as both the label and the reference argument,
                    ' and the descriptor's Alias and TableName take the places of Nothing and
                    ' OBJ:Activity.
                    ActivityFields.Add(New ObjectMergeField(osEntityFieldDescriptor.ColumnName, osEntityFieldDescriptor.DisplayName, osEntityFieldDescriptor.ColumnName, osEntityFieldDescriptor.DisplayName, osEntityFieldDescriptor.Alias, osEntityFieldDescriptor.TableName))

                End If
            Next

            ' Fixed entries always come before extended ones, so code that depends on position
            ' sees the same leading order on every call.
            Return ActivityFields


        Catch ex As Exception
            ' Every failure reaches the caller through this rethrow, including the two lookup
            ' exceptions above. Because it uses Throw ex rather than a bare Throw, the stack trace
            ' reported to the caller starts at this line.
            Throw ex

        End Try

    End Function

#End Region

End Class
