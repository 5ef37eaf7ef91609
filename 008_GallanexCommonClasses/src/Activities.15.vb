' Builds Janus GridEX columns for ACT activity records, either from a fixed list of ACTIVITY
' fields or from the field descriptors the ACT framework reports at run time. Both shared methods
' pass each column to GridExFunctions.GridExColumnCreate with a data type, the table name
' "ACTIVITY", a field name, a second name, a caption and a visibility flag. AddColumnsFromSQLTable
' calls AddColumnsForDefaultLayout before adding its own fixed columns. Neither method keeps any
' state of its own. Any exception is rethrown to the caller.
#Region " Imports "
Imports System.Data.SqlClient

Imports Act.Framework
Imports Act.Shared
Imports Act.UI

Imports Act.Framework.Database
Imports Act.Framework.Library
Imports Act.UI.Common
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Data
Imports Gallanex.Common.GridEx
Imports Act.Framework.ComponentModel

#End Region


Partial Public Class Activities
    ''' <summary>
    ''' Only seven columns follow lVisible: ActivityId, Alarmed, AttachmentFile, HasAttachment,
    ''' Private, Recurring and Recurringspec. Every other column is created with False, so it starts
    ''' hidden whatever the caller asks for.
    ''' </summary>
    Public Shared Sub AddColumnsFromSQLTable(ByVal HostFramework As Act.Framework.ActFramework, ByVal GridEx As Janus.Windows.GridEX.GridEX, ByVal lVisible As Boolean)
        Try
            ' HostFramework is used only by this call. The default-layout columns are requested
            ' before any of the fixed ACTIVITY columns below.
            AddColumnsForDefaultLayout(HostFramework, GridEx, lVisible)
            GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.Character, "ACTIVITY", "ActivityId", "ActivityId", "ActivityId", lVisible)
            GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.Character, "ACTIVITY", "AlarmDue", "AlarmDue", "AlarmDue", False)
            GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.Logical, "ACTIVITY", "Alarmed", "Alarmed", "Alarmed", lVisible)
            GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.Integer, "ACTIVITY", "ContactCount", "ContactCount", "ContactCount", False)
            GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.DateTime, "ACTIVITY", "CreateDate", "CreateDate", "CreateDate", False)
            GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.Character, "ACTIVITY", "DurationDaysUp", "DurationDaysUp", "DurationDaysUp", False)
            GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.Integer, "ACTIVITY", "DurationValue", "DurationValue", "DurationValue", False)
            GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.DateTime, "ACTIVITY", "EditDate", "EditDate", "EditDate", False)
            GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.DateTimeIn12HourFormat, "ACTIVITY", "EndTime", "EndTime", "EndTime", False)
            GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.Character, "ACTIVITY", "AttachmentFile", "AttachmentFile", "AttachmentFile", lVisible)

            ' The lookup key is the table name and the field name joined by a space, so it finds
            ' the column only if GridExColumnCreate registered it under "ACTIVITY AttachmentFile".
            ' When the lookup returns Nothing, the check skips the assignment, so the column keeps
            ' its default type instead of raising an error.
            If Not GridEx.RootTable.Columns("ACTIVITY AttachmentFile") Is Nothing Then
                ' Setting the type to Image makes this column display an image rather than text.
                ' The column's data type is still Character.
                GridEx.RootTable.Columns("ACTIVITY AttachmentFile").ColumnType = Janus.Windows.GridEX.ColumnType.Image
            End If

            GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.Logical, "ACTIVITY", "HasAttachment", "HasAttachment", "Attachment", lVisible)
            GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.Character, "ACTIVITY", "InvitationStatus", "InvitationStatus", "InvitationStatus", False)
            GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.Logical, "ACTIVITY", "IsInvitationAcknowledged", "IsInvitationAcknowledged", "InvitationAcknowledged", False)
            GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.Logical, "ACTIVITY", "IsTimeless", "IsTimeless", "IsTimeless", False)
            GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.Integer, "ACTIVITY", "LeadMinutes", "LeadMinutes", "LeadMinutes", False)
            GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.DateTimeIn12HourFormat, "ACTIVITY", "OccurTime", "OccurTime", "OccurTime", False)
            GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.DateTimeIn12HourFormat, "ACTIVITY", "OccurEndTime", "OccurEndTime", "OccurEndTime", False)
            GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.Character, "ACTIVITY", "Organizer", "Organizer", "Organizer", False)
            GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.DateTimeOffset, "ACTIVITY", "OriginalTime", "OriginalTime", "OriginalTime", False)
            GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.Integer, "ACTIVITY", "PrioritySortId", "PrioritySortId", "PrioritySortId", False)
            GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.Logical, "ACTIVITY", "Private", "Private", "Private", lVisible)
            GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.Character, "ACTIVITY", "Resources", "Resources", "Resources", False)
            GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.Logical, "ACTIVITY", "Recurring", "Recurring", "Recurring", lVisible)
            GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.Character, "ACTIVITY", "Recurringspec", "Recurringspec", "Recurring Specification", lVisible)
            GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.Character, "ACTIVITY", "ScheduledBy", "ScheduledBy", "ScheduledBy", False)
            GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.Character, "ACTIVITY", "ScheduledFor", "ScheduledFor", "ScheduledFor", False)
            GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.Character, "ACTIVITY", "ScheduledWithCompany", "ScheduledWithCompany", "ScheduledWithCompany", False)
            GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.Character, "ACTIVITY", "ScheduledWithEmail", "ScheduledWithEmail", "ScheduledWithEmail", False)
            GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.Character, "ACTIVITY", "ScheduledWithPhone", "ScheduledWithPhone", "ScheduledWithPhone", False)
            GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.Character, "ACTIVITY", "ScheduledWithPhoneExt", "ScheduledWithPhoneExt", "ScheduledWithPhoneExt", False)
            GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.DateTimeIn12HourFormat, "ACTIVITY", "StartTime", "StartTime", "StartTime", False)
            GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.Integer, "ACTIVITY", "StartTimeWeek", "StartTimeWeek", "StartTimeWeek", False)
            GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.Integer, "ACTIVITY", "StartTimeMonth", "StartTimeMonth", "StartTimeMonth", False)
            GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.Character, "ACTIVITY", "TimeAndDurationString", "TimeAndDurationString", "TimeAndDurationString", False)
            GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.Character, "ACTIVITY", "TimeString", "TimeString", "TimeString", False)
        Catch ex As Exception
            ' A bare Throw rethrows the same exception with its stack trace intact, so the caller
            ' sees where it started. The Try block adds no handling of its own.
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Adds one always-hidden ACTIVITYID column, then one column for each descriptor that
    ''' HostFramework.Activities.GetFieldDescriptors returns. If that list is empty, the grid gets
    ''' only the ACTIVITYID column. Unlike AddColumnsFromSQLTable, this method does not call
    ''' AddColumnsForDefaultLayout. It spells the id field in upper case, ACTIVITYID rather than
    ''' ActivityId.
    ''' </summary>
    Public Shared Sub AddColumnsFromFieldDescriptors(ByVal HostFramework As Act.Framework.ActFramework, ByVal GridEx As Janus.Windows.GridEX.GridEX, ByVal lVisible As Boolean)
        Try
            GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.Character, "ACTIVITY", "ACTIVITYID", "ACTIVITYID", "ACTIVITYID", False)

            Dim FieldDescriptor As Act.Framework.ComponentModel.DBFieldDescriptor
            ' The set of columns, and their order, comes entirely from whatever descriptors the
            ' framework reports when this runs, not from a fixed list.
            For Each FieldDescriptor In HostFramework.Activities.GetFieldDescriptors()
                ' Each column's type comes from the descriptor's ACTFieldType. Its DisplayName
                ' fills the field name, the second name and the caption alike, so each column is
                ' identified by its display name. Every descriptor column takes lVisible.
                GridExFunctions.GridExColumnCreate(GridEx, FieldDescriptor.ACTFieldType, "ACTIVITY", FieldDescriptor.DisplayName, FieldDescriptor.DisplayName, FieldDescriptor.DisplayName, lVisible)
            Next FieldDescriptor
        Catch ex As Exception
            ' Rethrows unchanged, as the other method does, so failures from the framework or the
            ' grid reach the caller.
            Throw
        End Try
    End Sub
End Class
