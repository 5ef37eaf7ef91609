' Defines Janus GridEX columns and merge-field lists for Act activity records.
' AddColumnsFromSQLTable adds the default-layout columns and then a fixed list of ACTIVITY
' columns. AddColumnsFromFieldDescriptors builds its columns from the field descriptors the
' framework reports at run time. GetActivityMergeFields starts with a fixed set of activity merge
' fields and then appends the fields of the extended activity custom entity. That entity must be
' registered with the framework, or the call throws. Each method's Try block only rethrows, so
' every failure reaches the caller unchanged.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports Gallanex.Common.Classes.UserDefinedFields
Partial Public Class Activities
#Region "Grid Columns"
    ''' <summary>
    ''' Builds the grid from a hard-coded column list rather than from the framework's descriptors.
    ''' lVisible controls only ActivityId, Alarmed, AttachmentFile, HasAttachment, Private,
    ''' Recurring and Recurringspec. Every other column here is created hidden whatever the caller
    ''' passes, so a user can only reveal it through the grid's own column chooser, if the grid
    ''' offers one.
    ''' </summary>
    Public Shared Sub AddColumnsFromSQLTable( _
        ByVal HostFramework As Act.Framework.ActFramework, _
        ByVal GridEx As Janus.Windows.GridEX.GridEX, _
        ByVal lVisible As Boolean)
        Try
            Dim lResult As Boolean = True
            ' The default-layout columns are created before the fixed list below. If that method
            ' also creates one of these ACTIVITY fields, the outcome depends on how
            ' GridExColumnCreate treats an existing column.
            Call Gallanex.Common.Classes.Activities.AddColumnsForDefaultLayout(HostFramework, GridEx, lVisible)
            ' Call pattern used throughout: field data type, table name, then three strings and
            ' the visibility flag. The first two strings always repeat the field name. The third
            ' string matches them too, except for HasAttachment ("Attachment") and Recurringspec
            ' ("Recurring Specification").
            Call Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.CHAR, "ACTIVITY", "ActivityId", "ActivityId", "ActivityId", lVisible)
            ' Passed False rather than lVisible, so AlarmDue stays hidden even when the caller
            ' asks for visible columns.
            Call Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.CHAR, "ACTIVITY", "AlarmDue", "AlarmDue", "AlarmDue", False)
            Call Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.BOOLEAN, "ACTIVITY", "Alarmed", "Alarmed", "Alarmed", lVisible)
            Call Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.NUMERIC_IDENTITY, "ACTIVITY", "ContactCount", "ContactCount", "ContactCount", False)
            Call Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.DATE_TIME, "ACTIVITY", "CreateDate", "CreateDate", "CreateDate", False)
            Call Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.CHAR, "ACTIVITY", "DurationDaysUp", "DurationDaysUp", "DurationDaysUp", False)
            Call Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.NUMERIC_IDENTITY, "ACTIVITY", "DurationValue", "DurationValue", "DurationValue", False)
            Call Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.NUMERIC_IDENTITY, "ACTIVITY", "DurationValueHours", "DurationValueHours", "DurationValueHours", False)
            Call Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.DATE_TIME, "ACTIVITY", "EditDate", "EditDate", "EditDate", False)
            Call Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.TIME, "ACTIVITY", "EndTime", "EndTime", "EndTime", False)
            Call Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.CHAR, "ACTIVITY", "AttachmentFile", "AttachmentFile", "AttachmentFile", lVisible)
            ' Finds the column by the key "ACTIVITY AttachmentFile", which only matches if
            ' GridExColumnCreate keys columns as table name, a space, then field name. If no
            ' column has that key, the guard skips the change silently, and the column keeps its
            ' default type instead of showing as a link.
            If GridEx.RootTable.Columns("ACTIVITY AttachmentFile") IsNot Nothing Then _
            GridEx.RootTable.Columns("ACTIVITY AttachmentFile").ColumnType = Janus.Windows.GridEX.ColumnType.Link
            ' HasAttachment is created right after AttachmentFile, so the boolean flag and the
            ' linked file name can be shown side by side.
            Call Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.BOOLEAN, "ACTIVITY", "HasAttachment", "HasAttachment", "Attachment", lVisible)
            Call Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.CHAR, "ACTIVITY", "InvitationStatus", "InvitationStatus", "InvitationStatus", False)
            Call Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.BOOLEAN, "ACTIVITY", "IsInvitationAcknowledged", "IsInvitationAcknowledged", "InvitationAcknowledged", False)
            Call Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.BOOLEAN, "ACTIVITY", "IsTimeless", "IsTimeless", "IsTimeless", False)
            Call Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.NUMERIC_IDENTITY, "ACTIVITY", "LeadMinutes", "LeadMinutes", "LeadMinutes", False)
            Call Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.TIME, "ACTIVITY", "OccurTime", "OccurTime", "OccurTime", False)
            Call Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.TIME, "ACTIVITY", "LocalTime", "LocalTime", "LocalTime", False)
            Call Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.TIME, "ACTIVITY", "OccurEndTime", "OccurEndTime", "OccurEndTime", False)
            Call Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.CHAR, "ACTIVITY", "Organizer", "Organizer", "Organizer", False)
            ' OriginalTime is the only column here that uses the ORIGINAL_TIME data type. The
            ' other time values use TIME or DATE_TIME.
            Call Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.ORIGINAL_TIME, "ACTIVITY", "OriginalTime", "OriginalTime", "OriginalTime", False)
            Call Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.NUMERIC_IDENTITY, "ACTIVITY", "PrioritySortId", "PrioritySortId", "PrioritySortId", False)
            Call Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.BOOLEAN, "ACTIVITY", "Private", "Private", "Private", lVisible)
            Call Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.CHAR, "ACTIVITY", "Resources", "Resources", "Resources", False)
            Call Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.BOOLEAN, "ACTIVITY", "Recurring", "Recurring", "Recurring", lVisible)
            ' The field name keeps the lowercase "spec" of Recurringspec as written, while the
            ' last string gives the spaced "Recurring Specification".
            Call Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.CHAR, "ACTIVITY", "Recurringspec", "Recurringspec", "Recurring Specification", lVisible)
            Call Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.CHAR, "ACTIVITY", "ScheduledBy", "ScheduledBy", "ScheduledBy", False)
            Call Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.CHAR, "ACTIVITY", "ScheduledFor", "ScheduledFor", "ScheduledFor", False)
            Call Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.CHAR, "ACTIVITY", "ScheduledWithCompany", "ScheduledWithCompany", "ScheduledWithCompany", False)
            Call Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.CHAR, "ACTIVITY", "ScheduledWithEmail", "ScheduledWithEmail", "ScheduledWithEmail", False)
            Call Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.CHAR, "ACTIVITY", "ScheduledWithPhone", "ScheduledWithPhone", "ScheduledWithPhone", False)
            Call Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.CHAR, "ACTIVITY", "ScheduledWithPhoneExt", "ScheduledWithPhoneExt", "ScheduledWithPhoneExt", False)
            Call Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.TIME, "ACTIVITY", "StartTime", "StartTime", "StartTime", False)
            Call Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.NUMERIC_IDENTITY, "ACTIVITY", "StartTimeWeek", "StartTimeWeek", "StartTimeWeek", False)
            Call Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.NUMERIC_IDENTITY, "ACTIVITY", "StartTimeMonth", "StartTimeMonth", "StartTimeMonth", False)
            Call Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.CHAR, "ACTIVITY", "TimeAndDurationString", "TimeAndDurationString", "TimeAndDurationString", False)
            Call Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.CHAR, "ACTIVITY", "TimeString", "TimeString", "TimeString", False)
        Catch ex As Exception
            ' A bare Throw rethrows with the original stack trace, so this Try block adds no
            ' handling of its own.
            Throw
        End Try

    End Sub
    ''' <summary>
    ''' The column set follows whatever GetFieldDescriptors returns for activities, so it changes
    ''' with the database schema and needs no code edit. Each descriptor's DisplayName serves as
    ''' field name and for all three name strings. Its ACTFieldType sets the column type.
    ''' </summary>
    Public Shared Sub AddColumnsFromFieldDescriptors( _
        ByVal HostFramework As Act.Framework.ActFramework, _
        ByVal GridEx As Janus.Windows.GridEX.GridEX, _
        ByVal lVisible As Boolean)
        Try
            ' The ID column is always created first and always hidden, whatever lVisible says. If
            ' the descriptor list is empty, the grid ends up with this column alone.
            Call Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate( _
                GridEx _
                , Act.Framework.Database.FieldDataType.CHAR _
                , "ACTIVITY" _
                , "ACTIVITYID" _
                , "ACTIVITYID" _
                , "ACTIVITYID" _
                , False)
            ' All descriptor columns share the caller's visibility flag, unlike the fixed list
            ' above, where most columns are forced hidden. Two descriptors with the same
            ' DisplayName would produce two create calls with the same names.
            For Each lFieldDescriptor As Act.Framework.ComponentModel.DBFieldDescriptor In HostFramework.Activities.GetFieldDescriptors()
                Call Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, lFieldDescriptor.ACTFieldType, "ACTIVITY", lFieldDescriptor.DisplayName, lFieldDescriptor.DisplayName, lFieldDescriptor.DisplayName, lVisible)
            Next lFieldDescriptor
        Catch ex As Exception
            ' Rethrows unchanged, so the caller sees the exception from the descriptor call or the
            ' column creation directly.
            Throw
        End Try
    End Sub
#End Region
#Region "Merge Fields"
    ''' <summary>
    ''' Returns the fixed activity merge fields in the order written, followed by any custom fields
    ''' of the extended activity entity. The list is rebuilt on each call. It is never partial: if
    ''' the entity lookup fails, the caller gets an exception and no list.
    ''' </summary>
    Public Shared Function GetActivityMergeFields(ByVal ACTFM As Act.Framework.ActFramework) As System.Collections.ArrayList
        Try
            ' Declared as Object although it holds an ArrayList, so the Add calls below are
            ' resolved at run time. The value returned is the ArrayList itself.
            Dim lMergeFields As Object = New ArrayList

            ' Standard pattern for the fixed fields: name, display text, name again, the name with
            ' a "TSK:" prefix, Nothing, and the "OBJ:Activity" marker. The entries that break this
            ' pattern are the long and date-time variants and TypeName.
            lMergeFields.Add(New Objects.ObjectMergeField("AccessorName", "Accessor Name", "AccessorName", "TSK:AccessorName", Nothing, "OBJ:Activity"))
            lMergeFields.Add(New Objects.ObjectMergeField("ActivityContacts", "Activity Contacts", "ActivityContacts", "TSK:ActivityContacts", Nothing, "OBJ:Activity"))
            lMergeFields.Add(New Objects.ObjectMergeField("AlarmDue", "Alarm Due", "AlarmDue", "TSK:AlarmDue", Nothing, "OBJ:Activity"))
            lMergeFields.Add(New Objects.ObjectMergeField("AssociatedWith", "Associated With", "AssociatedWith", "TSK:AssociatedWith", Nothing, "OBJ:Activity"))
            lMergeFields.Add(New Objects.ObjectMergeField("ContactCount", "Activity Contacts Count", "ContactCount", "TSK:ContactCount", Nothing, "OBJ:Activity"))
            lMergeFields.Add(New Objects.ObjectMergeField("Details", "Details", "Details", "TSK:Details", Nothing, "OBJ:Activity"))
            lMergeFields.Add(New Objects.ObjectMergeField("EventName", "Event Name", "EventName", "TSK:EventName", Nothing, "OBJ:Activity"))
            lMergeFields.Add(New Objects.ObjectMergeField("InvitationStatus", "Invitation Status", "InvitationStatus", "TSK:InvitationStatus", Nothing, "OBJ:Activity"))
            lMergeFields.Add(New Objects.ObjectMergeField("Location", "Location", "Location", "TSK:Location", Nothing, "OBJ:Activity"))
            lMergeFields.Add(New Objects.ObjectMergeField("Organizer", "Organizer", "Organizer", "TSK:Organizer", Nothing, "OBJ:Activity"))
            lMergeFields.Add(New Objects.ObjectMergeField("PriorityId", "Priority Number", "PriorityId", "TSK:PriorityId", Nothing, "OBJ:Activity"))
            lMergeFields.Add(New Objects.ObjectMergeField("PriorityName", "Priority Name", "PriorityName", "TSK:PriorityName", Nothing, "OBJ:Activity"))
            lMergeFields.Add(New Objects.ObjectMergeField("RecurCount", "Recurrance Count", "RecurCount", "TSK:RecurCount", Nothing, "OBJ:Activity"))
            lMergeFields.Add(New Objects.ObjectMergeField("RecurEndDate", "Recurrance End Date", "RecurEndDate", "TSK:RecurEndDate", Nothing, "OBJ:Activity"))
            lMergeFields.Add(New Objects.ObjectMergeField("Regarding", "Regarding", "Regarding", "TSK:Regarding", Nothing, "OBJ:Activity"))
            lMergeFields.Add(New Objects.ObjectMergeField("Resources", "Resources", "Resources", "TSK:Resources", Nothing, "OBJ:Activity"))
            lMergeFields.Add(New Objects.ObjectMergeField("ScheduledBy", "Scheduled By", "ScheduledBy", "TSK:ScheduledBy", Nothing, "OBJ:Activity"))
            lMergeFields.Add(New Objects.ObjectMergeField("ScheduledFor", "Scheduled For", "ScheduledFor", "TSK:ScheduledFor", Nothing, "OBJ:Activity"))
            lMergeFields.Add(New Objects.ObjectMergeField("ScheduledWith", "Scheduled With Contact", "ScheduledWith", "TSK:ScheduledWith", Nothing, "OBJ:Activity"))
            lMergeFields.Add(New Objects.ObjectMergeField("ScheduledWithCompany", "Scheduled With Company", "ScheduledWithCompany", "TSK:ScheduledWithCompany", Nothing, "OBJ:Activity"))
            lMergeFields.Add(New Objects.ObjectMergeField("ScheduledWithEmail", "Scheduled With Email", "ScheduledWithEmail", "TSK:ScheduledWithEmail", Nothing, "OBJ:Activity"))
            lMergeFields.Add(New Objects.ObjectMergeField("ScheduledWithPhone", "Scheduled With Phone", "ScheduledWithPhone", "TSK:ScheduledWithPhone", Nothing, "OBJ:Activity"))
            lMergeFields.Add(New Objects.ObjectMergeField("ScheduledWithPhoneExt", "Scheduled With Phone Ext", "ScheduledWithPhoneExt", "TSK:ScheduledWithPhoneExt", Nothing, "OBJ:Activity"))
            lMergeFields.Add(New Objects.ObjectMergeField("CreateDate", "Date - Created", "CreateDate", "TSK:CreateDate", Nothing, "OBJ:Activity"))
            lMergeFields.Add(New Objects.ObjectMergeField("EditDate", "Date - Edited", "EditDate", "TSK:EditDate", Nothing, "OBJ:Activity"))
            lMergeFields.Add(New Objects.ObjectMergeField("OccurEndTime", "Date - End", "OccurEndTime", "TSK:OccurEndTime", Nothing, "OBJ:Activity"))
            lMergeFields.Add(New Objects.ObjectMergeField("OccurTime", "Date - Start", "OccurTime", "TSK:OccurTime", Nothing, "OBJ:Activity"))
            ' The long and combined date-time variants each keep their own name but reuse
            ' TSK:OccurTime or TSK:OccurEndTime as the fourth argument. Several merge fields
            ' therefore draw on the same two start and end values.
            lMergeFields.Add(New Objects.ObjectMergeField("OccurTimeLong", "Date - Start (long)", "OccurTimeLong", "TSK:OccurTime", Nothing, "OBJ:Activity"))
            lMergeFields.Add(New Objects.ObjectMergeField("OccurEndTimeLong", "Date - End (long)", "OccurEndTimeLong", "TSK:OccurEndTime", Nothing, "OBJ:Activity"))
            lMergeFields.Add(New Objects.ObjectMergeField("OccurDateTime", "Date and Time - Start", "OccurDateTime", "TSK:OccurTime", Nothing, "OBJ:Activity"))
            lMergeFields.Add(New Objects.ObjectMergeField("OccurDateTimeEndTime", "Date and Time - End", "OccurDateTimeEndTime", "TSK:OccurEndTime", Nothing, "OBJ:Activity"))
            lMergeFields.Add(New Objects.ObjectMergeField("OccurDateTimeLong", "Date and Time - Start (long)", "OccurDateTimeLong", "TSK:OccurTime", Nothing, "OBJ:Activity"))
            lMergeFields.Add(New Objects.ObjectMergeField("OccurDateTimeEndTimeLong", "Date and Time - End (long)", "OccurDateTimeEndTimeLong", "TSK:OccurEndTime", Nothing, "OBJ:Activity"))
            lMergeFields.Add(New Objects.ObjectMergeField("StartTime", "Start Time", "StartTime", "TSK:StartTime", Nothing, "OBJ:Activity"))
            lMergeFields.Add(New Objects.ObjectMergeField("TimeAndDurationString", "Time - Date, Time and Duration", "TimeAndDurationString", "TSK:TimeAndDurationString", Nothing, "OBJ:Activity"))
            lMergeFields.Add(New Objects.ObjectMergeField("TimeString", "Time - Date and Time", "TimeString", "TSK:TimeString", Nothing, "OBJ:Activity"))
            lMergeFields.Add(New Objects.ObjectMergeField("Duration", "Time - Duration", "Duration", "TSK:Duration", Nothing, "OBJ:Activity"))
            lMergeFields.Add(New Objects.ObjectMergeField("DurationValue", "Time - DurationValue", "DurationValue", "TSK:DurationValue", Nothing, "OBJ:Activity"))
            lMergeFields.Add(New Objects.ObjectMergeField("DurationValueHours", "Time - DurationValueHours", "DurationValueHours", "TSK:DurationValueHours", Nothing, "OBJ:Activity"))
            ' TypeName is the only fixed entry whose fourth argument has no "TSK:" prefix.
            lMergeFields.Add(New Objects.ObjectMergeField("TypeName", "Type", "TypeName", "TypeName", Nothing, "OBJ:Activity"))
            ' Looks up the extended activity entity by the name held in
            ' ACTData.GALLANEX_EXTENDED_ACTIVITY. The fixed fields above are already in the list
            ' at this point.
            Dim lDE As Act.Framework.CustomEntities.CustomEntityDescriptor = _
                        ACTFM.CustomEntities.GetCustomEntityDescriptor(ACTData.GALLANEX_EXTENDED_ACTIVITY)
            ' A missing descriptor aborts the whole call with a custom exception that includes the
            ' entity name. The fixed fields built so far are discarded rather than returned.
            If lDE Is Nothing Then _
                Throw New ExceptionCustom.ACTEntityDescriptorIsNull("Entity name was not found:" & ACTData.GALLANEX_EXTENDED_ACTIVITY)

            Dim lEM As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex) = _
                ACTFM.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(lDE)
            ' The sub-entity manager is typed to CustomSubEntityGallanex, so the extended entity
            ' must be registered with that type for this to return a manager.
            If lEM Is Nothing Then _
                Throw New ExceptionCustom.ACTEntityManagerIsNull("Entity manager was not found:" & ACTData.GALLANEX_EXTENDED_ACTIVITY)
            ' Custom fields are appended after all the fixed ones. Their arguments differ from the
            ' fixed pattern: the column name fills both name slots, the display name fills the
            ' display and fourth slots, and the descriptor's Alias and TableName replace Nothing
            ' and "OBJ:Activity".
            For Each lField As Act.Framework.CustomEntities.CustomEntityFieldDescriptor In lEM.GetCustomEntityFieldDescriptors()
                ' A field with no DisplayName is skipped, so it never shows up as a merge field. A
                ' field with an empty but non-null DisplayName is still added.
                If lField.DisplayName IsNot Nothing Then lMergeFields.Add(New Objects.ObjectMergeField( _
                    lField.ColumnName _
                    , lField.DisplayName _
                    , lField.ColumnName _
                    , lField.DisplayName _
                    , lField.Alias _
                    , lField.TableName))
            Next lField

            ' The list order is the fixed entries first, then the custom fields in the order the
            ' entity manager returns them.
            Return lMergeFields
        Catch ex As Exception
            ' Any exception, including the two custom ones above, is passed back to the caller.
            Throw ex
        End Try
    End Function
#End Region
End Class
