' Turns lists of activities into DataTable rows, one row per activity. The first overload fetches
' the activities itself by passing the caller's date range, type, priority, user and visibility
' filters and sort settings to GetActivities. It fills a table whose columns come from
' GetDataTableFromFieldDescriptors for "Activities". The second overload takes a list the caller
' already has and uses the "EntityItems" columns. Both map each field descriptor's display name
' onto a fixed column and swallow per-descriptor failures, so one bad field leaves the rest of the
' row intact.
#Region "Imports"

Imports System
Imports System.ComponentModel
Imports System.Collections

Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.Framework.Collections
Imports Act.Framework.ComponentModel

Imports Gallanex.Common.Classes.Resources
Imports Gallanex.Common.Exceptions
Imports Gallanex.Common.Utilities

Imports Gallanex.Common.Classes.My.Resources

#End Region ' Imports

Partial Public Class Activities

#Region "Methods"

#Region "Factory Methods"

#Region "Get Activities"


#Region "Get Data Table"

#End Region

    ''' <summary>
    ''' The filter, sort and direction arguments go only to GetActivities, so rows appear in the
    ''' order of the returned list. ActivityFieldDescriptors decides which descriptor-driven columns
    ''' get values; columns no descriptor reaches stay empty unless the fixed block after the loop
    ''' fills them.
    ''' </summary>
    Public Shared Function GetActivitiesAsDataTable( _
        ByVal HostFramework As ActFramework, _
        ByVal StartDate As Date, _
        ByVal EndDate As Date, _
        ByVal TypeGuids As Array, _
        ByVal PriorityGuids As Array, _
        ByVal UserGuids As Array, _
        ByVal ShowCleared As Boolean, _
        ByVal ShowPrivate As Boolean, _
        ByVal ShowOnlyTimeless As Boolean, _
        ByVal iFirstOccuranceRestriction As FirstInstanceRestriction, _
        ByVal ActivityFieldDescriptors As ArrayList, _
        ByVal ActivitySortFieldDescriptor As ActivityFieldDescriptor, _
        ByVal ListSortDirection As System.ComponentModel.ListSortDirection) As DataTable
        ' Anything thrown outside the inner guards is rethrown, and the caller gets no table at
        ' all. Examples are a missing fixed column, a Nothing descriptor list, or an item that is
        ' not a DBFieldDescriptor.
        Try
            ' Every column name written below must exist in this schema; DataRow.Item throws
            ' ArgumentException for an unknown name.
            Dim aleBlave As DataTable = GetDataTableFromFieldDescriptors(HostFramework, "Activities")
            Dim cActivities As ActivityList = GetActivities(HostFramework, _
                                                            StartDate, _
                                                            EndDate, _
                                                            TypeGuids, _
                                                            PriorityGuids, _
                                                            UserGuids, _
                                                            ShowCleared, _
                                                            ShowPrivate, _
                                                            ShowOnlyTimeless, _
                                                            iFirstOccuranceRestriction, _
                                                            ActivitySortFieldDescriptor, _
                                                            ListSortDirection, _
                                                            Nothing)

            ' When GetActivities returns Nothing, the empty table is still accepted and returned.
            If cActivities IsNot Nothing Then

                ' Recomputed for every descriptor, so no name carries over from the previous pass.
                Dim sColumnName As String = String.Empty
                For Each oActivity As Activity In cActivities
                    Dim oaleRow As DataRow = aleBlave.NewRow
                    ' Written first, so every row keeps its id even if every descriptor fails.
                    oaleRow.Item("ACTIVITY ACTIVITYID") = oActivity.ActivityId

                    ' Unlike the write just below, this one has no guard, so any failure here
                    ' aborts the whole call.
                    oaleRow.Item("ACTIVITY Organizer") = oActivity.Organizer.Name
                    'Try except incase the activity field descriptors contains the Organizer field descriptor
                    Try
                        oaleRow.Item("Organizer") = oActivity.Organizer.Name
                    Catch Ex As Exception
                        'do nothing
                    End Try

                    ' Each item is cast to DBFieldDescriptor by the For Each itself. A bad cast is
                    ' thrown outside the inner Try and therefore ends the method.
                    For Each FieldDescriptor As DBFieldDescriptor In ActivityFieldDescriptors

                        ' In VB, comparing a String to Nothing with = is also True for an empty
                        ' string, so an empty display name falls back too. For example,
                        ' DisplayName "" with ColumnName "SUBJECT" gives "ACTIVITY SUBJECT".
                        If FieldDescriptor.DisplayName = Nothing Then
                            sColumnName = "ACTIVITY " + FieldDescriptor.ColumnName
                        Else
                            sColumnName = "ACTIVITY " + FieldDescriptor.DisplayName
                        End If

                        ' Forcing the Name-based column sends a duration descriptor to the Case
                        ' built from FieldDescriptor.Name, where its value is converted, whatever
                        ' its display name is.
                        If FieldDescriptor.Name = "DurationValue" Then
                            sColumnName = "ACTIVITY " + FieldDescriptor.Name
                        End If

                        ' Guards a single descriptor, so a failed read or an absent column skips
                        ' only that field.
                        Try
                            ' Cases are tried in order and the first match wins. A descriptor
                            ' displayed as "Type" is handled by the Type case even though the
                            ' Name-based case below could also match.
                            Select Case sColumnName
                                Case "ACTIVITY Create Date"
                                    oaleRow.Item("ACTIVITY CREATE_DATE") = FieldDescriptor.GetValue(oActivity)
                                Case "ACTIVITY Cleared"
                                    ' A Cleared descriptor of any other field type writes nothing,
                                    ' not even through Case Else.
                                    If FieldDescriptor.ACTFieldType = Database.FieldDataType.BooleanType Then
                                        oaleRow.Item("ACTIVITY IS_CLEARED") = FieldDescriptor.GetValue(oActivity)
                                    End If
                                Case "ACTIVITY Edit Date"
                                    oaleRow.Item("ACTIVITY EDIT_DATE") = FieldDescriptor.GetValue(oActivity)
                                Case "ACTIVITY Occur End Time"
                                    oaleRow.Item("ACTIVITY END_DATE_TIME") = FieldDescriptor.GetValue(oActivity)
                                Case "ACTIVITY Date"
                                    oaleRow.Item("ACTIVITY START_DATE_TIME") = FieldDescriptor.GetValue(oActivity)
                                Case "ACTIVITY Private"
                                    oaleRow.Item("ACTIVITY IS_PRIVATE") = FieldDescriptor.GetValue(oActivity)
                                ' TIMELESS is still filled from IsTimeless after the loop.
                                Case "ACTIVITY Timeless"
                                    'Nops
                                Case "ACTIVITY Location"
                                    'After adding support of location description
                                    oaleRow.Item("ACTIVITY LOCATION") = FieldDescriptor.GetValue(oActivity)
                                    ' The same value is also stored under the Name-based column.
                                    ' The nested Try lets that second write be skipped when the
                                    ' schema lacks the column; the same pattern repeats for
                                    ' Priority, Regarding, Scheduled For and Type.
                                    Dim strFieldName As String = "ACTIVITY " & FieldDescriptor.Name
                                    Try
                                        oaleRow.Item(strFieldName) = FieldDescriptor.GetValue(oActivity)
                                    Catch ex As Exception
                                        ''Does nothing
                                    End Try
                                Case "ACTIVITY Priority"
                                    oaleRow.Item("ACTIVITY PRIORITY") = FieldDescriptor.GetValue(oActivity)
                                    Dim strFieldName As String = "ACTIVITY " & FieldDescriptor.Name
                                    Try
                                        oaleRow.Item(strFieldName) = FieldDescriptor.GetValue(oActivity)
                                    Catch ex As Exception
                                        ''Does nothing
                                    End Try
                                Case "ACTIVITY Regarding"
                                    oaleRow.Item("ACTIVITY REGARDING") = FieldDescriptor.GetValue(oActivity)
                                    'support of regarding for generic entities
                                    Dim strFieldName As String = "ACTIVITY " & FieldDescriptor.Name
                                    Try
                                        oaleRow.Item(strFieldName) = FieldDescriptor.GetValue(oActivity)
                                    Catch ex As Exception
                                    End Try
                                Case "ACTIVITY Scheduled For"
                                    ' The Scheduled For value lands in the "ACTIVITY ORGANIZER"
                                    ' column, not in a column named after Scheduled For.
                                    oaleRow.Item("ACTIVITY ORGANIZER") = FieldDescriptor.GetValue(oActivity)
                                    'To display the field name at view
                                    Dim strFieldName As String = "ACTIVITY " & FieldDescriptor.Name
                                    Try
                                        oaleRow.Item(strFieldName) = FieldDescriptor.GetValue(oActivity)
                                    Catch ex As Exception
                                        ''Does nothing
                                    End Try
                                Case "ACTIVITY Type"
                                    oaleRow.Item("ACTIVITY ACTIVITY_TYPE") = FieldDescriptor.GetValue(oActivity)
                                    'To display the field name at view
                                    Dim strFieldName As String = "ACTIVITY " & FieldDescriptor.Name
                                    Try
                                        oaleRow.Item(strFieldName) = FieldDescriptor.GetValue(oActivity)
                                    Catch ex As Exception
                                        ''Does nothing
                                    End Try
                                Case "ACTIVITY Is Alarmed"
                                    If FieldDescriptor.ACTFieldType = Database.FieldDataType.BooleanType Then
                                        oaleRow.Item("ACTIVITY ALARMED") = FieldDescriptor.GetValue(oActivity)
                                    End If
                                ' This Case expression is built at run time from the current
                                ' descriptor. It matches when the display name or column name
                                ' equals Name, and it always matches for DurationValue because of
                                ' the override above.
                                Case "ACTIVITY " + FieldDescriptor.Name
                                    oaleRow.Item(sColumnName) = FieldDescriptor.GetValue(oActivity)

                                    ' The value written above is replaced by the scaled one. A raw
                                    ' value of 18,000,000,000 becomes 18,000,000,000 / 10,000,000
                                    ' / 60 = 30 here, and 30 / 60 = 0.5 in DurationValueHours.
                                    If FieldDescriptor.Name = "DurationValue" Then
                                        'For Fixing issue#12886
                                        oaleRow.Item(sColumnName) = FieldDescriptor.GetValue(oActivity) _
                                            / 10000000 _
                                            / 60
                                        oaleRow.Item("ACTIVITY DurationValueHours") = FieldDescriptor.GetValue(oActivity) _
                                            / 10000000 _
                                            / 60 _
                                            / 60
                                    Else
                                        oaleRow.Item(sColumnName) = FieldDescriptor.GetValue(oActivity)
                                    End If

                                ' This write is keyed by Name and ignores the display name. A
                                ' descriptor named "Subject" but displayed as "Subject Line"
                                ' writes to "ACTIVITY Subject", and is skipped quietly if that
                                ' column is absent.
                                Case Else
                                    Try
                                        oaleRow.Item("ACTIVITY " + FieldDescriptor.Name) = FieldDescriptor.GetValue(oActivity)
                                    Catch ex As Exception
                                        ''Does nothing
                                    End Try
                            End Select
                        Catch ex As Exception
                            ' The failure is swallowed, and the row keeps whatever was set before
                            ' it.
                            Dim abc As String = ""
                        End Try
                    Next
                    ' These fixed columns do not depend on the descriptors. They sit outside the
                    ' per-descriptor guard, so a column missing from the schema aborts the whole
                    ' call.
                    oaleRow.Item("START_DATE_TIME") = oActivity.OccurTime
                    oaleRow.Item("PRIORITY") = oActivity.PriorityName
                    oaleRow.Item("ACTIVITY_TYPE") = oActivity.TypeName
                    oaleRow.Item("ACTIVITY TYPENAME") = oActivity.TypeName
                    oaleRow.Item("CREATE_DATE") = oActivity.CreateDate
                    oaleRow.Item("EDIT_DATE") = oActivity.EditDate
                    oaleRow.Item("END_DATE_TIME") = oActivity.OccurEndTime
                    oaleRow.Item("IS_CLEARED") = oActivity.IsCleared
                    oaleRow.Item("TIMELESS") = oActivity.IsTimeless
                    ' As coded, LAST_EDITED_BY receives ScheduledFor and RECORD_CREATOR receives
                    ' ScheduledBy.
                    oaleRow.Item("LAST_EDITED_BY") = oActivity.ScheduledFor
                    ' This stores the Organizer object itself, while the columns filled earlier
                    ' hold only its Name.
                    oaleRow.Item("ORGANIZER") = oActivity.Organizer
                    oaleRow.Item("IS_PRIVATE") = oActivity.IsPrivate
                    oaleRow.Item("RECORD_CREATOR") = oActivity.ScheduledBy
                    oaleRow.Item("START_DATE_TIME") = oActivity.OccurTime

                    ' The row is added only after every column is set.
                    aleBlave.Rows.Add(oaleRow)
                Next
            End If
            ' Marks all added rows as Unchanged, so the returned table reports no pending changes
            ' to consumers that check RowState or GetChanges.
            aleBlave.AcceptChanges()
            Return aleBlave
        Catch ex As Exception
            Throw ex
        End Try
    End Function

#Region "Get Data Table"

    ''' <summary>
    ''' Works from a list the caller has already fetched, with no filtering or sorting of its own.
    ''' It writes no organizer, fixed or duration columns. A descriptor that matches none of the
    ''' cases writes nothing, because there is no Case Else.
    ''' </summary>
    Public Shared Function GetActivitiesAsDataTable(ByVal HostFramework As ActFramework, ByVal cActivityList As ActivityList, ByVal ActivityFieldDescriptors As ArrayList) As DataTable
        Try
            ' The columns come from the "EntityItems" set, so the names written below must exist
            ' there.
            Dim aleBlave As DataTable = GetDataTableFromFieldDescriptors(HostFramework, "EntityItems")

            ' A Nothing list yields an empty, accepted table.
            If cActivityList IsNot Nothing Then

                Dim sColumnName As String = String.Empty
                For Each oActivity As Activity In cActivityList
                    Dim oaleRow As DataRow = aleBlave.NewRow
                    oaleRow.Item("ACTIVITY ACTIVITYID") = oActivity.ActivityId

                    ' The same cast rule applies as in the first overload: an item that is not a
                    ' DBFieldDescriptor ends the method.
                    For Each FieldDescriptor As DBFieldDescriptor In ActivityFieldDescriptors

                        ' Uses the same empty-or-Nothing fallback, but there is no DurationValue
                        ' override, so duration descriptors match no case.
                        If FieldDescriptor.DisplayName = Nothing Then
                            sColumnName = "ACTIVITY " + FieldDescriptor.ColumnName
                        Else
                            sColumnName = "ACTIVITY " + FieldDescriptor.DisplayName
                        End If

                        Try
                            ' The first matching case wins; unmatched names are ignored.
                            Select Case sColumnName
                                Case "ACTIVITY Create Date"
                                    oaleRow.Item("ACTIVITY CREATE_DATE") = FieldDescriptor.GetValue(oActivity)
                                Case "ACTIVITY Cleared"
                                    If FieldDescriptor.ACTFieldType = Database.FieldDataType.BooleanType Then
                                        oaleRow.Item("ACTIVITY IS_CLEARED") = FieldDescriptor.GetValue(oActivity)
                                    End If
                                Case "ACTIVITY Edit Date"
                                    oaleRow.Item("ACTIVITY EDIT_DATE") = FieldDescriptor.GetValue(oActivity)
                                Case "ACTIVITY Occur End Time"
                                    oaleRow.Item("ACTIVITY END_DATE_TIME") = FieldDescriptor.GetValue(oActivity)
                                Case "ACTIVITY Date"
                                    oaleRow.Item("ACTIVITY START_DATE_TIME") = FieldDescriptor.GetValue(oActivity)
                                Case "ACTIVITY Private"
                                    oaleRow.Item("ACTIVITY IS_PRIVATE") = FieldDescriptor.GetValue(oActivity)
                                ' These four cases leave their columns unset in this overload.
                                Case "ACTIVITY Timeless"
                                    'Nops
                                Case "ACTIVITY Location"
                                    'Nops
                                Case "ACTIVITY Priority"
                                    'Nops
                                Case "ACTIVITY Regarding"
                                    'Nops
                                Case "ACTIVITY Scheduled For"
                                    ' Scheduled For fills ORGANIZER and Scheduled By fills
                                    ' RECORD_CREATOR, the same column pairing as the fixed block
                                    ' of the first overload.
                                    oaleRow.Item("ACTIVITY ORGANIZER") = FieldDescriptor.GetValue(oActivity)
                                Case "ACTIVITY Scheduled By"
                                    oaleRow.Item("ACTIVITY RECORD_CREATOR") = FieldDescriptor.GetValue(oActivity)
                                Case "ACTIVITY Type"
                                    oaleRow.Item("ACTIVITY ACTIVITY_TYPE") = FieldDescriptor.GetValue(oActivity)
                                Case "ACTIVITY Is Alarmed"
                                    If FieldDescriptor.ACTFieldType = Database.FieldDataType.BooleanType Then
                                        oaleRow.Item("ACTIVITY ALARMED") = FieldDescriptor.GetValue(oActivity)
                                    End If
                                Case "Unknown"
                                    oaleRow.Item("ACTIVITY CLEARED_DATES") = FieldDescriptor.GetValue(oActivity)
                            End Select
                        Catch ex As Exception
                            'Incase of errors don't have a heart attach.
                            Dim abc As String = ""
                        End Try
                    Next

                    ' The row is added even when some of its descriptors failed.
                    aleBlave.Rows.Add(oaleRow)
                Next
            End If
            ' Leaves every row Unchanged before the table is returned.
            aleBlave.AcceptChanges()
            Return aleBlave
        Catch ex As Exception
            ' Passes any failure outside the per-descriptor guard on to the caller.
            Throw ex
        End Try
    End Function

#End Region

#End Region

#End Region

#End Region

End Class
