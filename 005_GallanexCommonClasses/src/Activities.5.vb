' Builds DataTables of activity rows for the surrounding Activities class, with one row per
' activity and columns named "ACTIVITY " plus a field name. The first overload queries activities
' by date range, type, priority, user and flags through GetActivities, then fills each row from a
' list of field descriptors and from fixed Activity properties. The second overload takes an
' already built ActivityList and fills a table built for "EntityItems" from a smaller set of
' mappings. Both get their column layout from GetDataTableFromFieldDescriptors, and every column
' name written must exist in that layout. Errors for a single field are swallowed, so one bad
' field does not stop the row.
Imports System.ComponentModel
Imports Act.Common
Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.Framework.ComponentModel
Imports Act.Framework.Database
Imports Act.Framework.Extensions
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.Toolkit

Partial Public Class Activities

#Region " Utilities "

    ''' <summary>
    ''' Returns a table of the activities that match the given criteria, with the columns filled
    ''' from ActivityFieldDescriptors and from a fixed set of legacy columns;
    ''' ActivitySortFieldDescriptor and ListSortDirection are passed to GetActivities, so rows
    ''' appear in the order that call returns.
    ''' </summary>
    Public Shared Function GetActivitiesAsDataTable(ByVal HostFramework As ActFramework, _
                                                    ByVal StartDate As DateTime, _
                                                    ByVal EndDate As DateTime, _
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
        ' Exceptions from the query, from table creation or from the column writes outside the
        ' inner Try blocks reach the caller through the rethrow below.
        Try
            ' The column set comes from this call; a column name written below that it did not
            ' create makes Row.Item throw, and for writes that are not wrapped in their own Try
            ' the whole call fails.
            Dim cDataTable As DataTable = GetDataTableFromFieldDescriptors(HostFramework, "Activities")
            '-------------------------------------------------------------
            ' get activities by passed in criteria checking occurrences
            '-------------------------------------------------------------

            Dim cActivityList As ActivityList = GetActivities(HostFramework, _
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
                                                              ListSortDirection)
            ' Prefix is rebuilt for each descriptor and drives the Select Case below, so its value
            ' only matters inside the inner loop.
            Dim Prefix As String = String.Empty

            '-------------------------------------------------------------------------'
            ' loop through activities not looking at occurances creating rows
            '-------------------------------------------------------------------------'
            If cActivityList IsNot Nothing Then

                ' If GetActivities returned Nothing, no rows are added and the caller gets an
                ' empty table that still has the full column layout.
                For Each cActivity As Activity In cActivityList
                    Dim Row As DataRow = cDataTable.NewRow
                    Row.Item("ACTIVITY ACTIVITYID") = cActivity.ActivityId
                    '-------------------------------------------
                    ' add in organizer if found
                    '-------------------------------------------
                    Row.Item("ACTIVITY Organizer") = cActivity.Organizer.Name

                    ' This second organizer column is optional; if the table lacks it, the
                    ' exception is swallowed and the row carries on.
                    Try

                        Row.Item("Organizer") = cActivity.Organizer.Name

                    Catch ex As Exception

                    End Try

                    ' Every descriptor is tried for every activity, so the cost is activities
                    ' times descriptors.
                    For Each cf As DBFieldDescriptor In ActivityFieldDescriptors

                        ' In VB a string compared to Nothing with = also matches an empty string,
                        ' so a blank display name falls back to the column name.
                        If cf.DisplayName = Nothing Then
                            Prefix = "ACTIVITY " & cf.ColumnName
                        Else
                            Prefix = "ACTIVITY " & cf.DisplayName

                            'If the field is DurationValue we want it to come through as 'ACTIVITY DurationValue' in fields so that when we process scheduled actions off the info going into the field, it recognizes it, and transfers the duration into the enddate properly.
                        End If

                        ' This override runs after the display-name choice, so a DurationValue
                        ' field always produces the key "ACTIVITY DurationValue" and reaches the
                        ' generic case further down.
                        If cf.Name = "DurationValue" Then
                            Prefix = "ACTIVITY " & cf.Name
                        End If

                        Try

                            ' Cases are tested top to bottom and the first match wins, so the
                            ' fixed display names below take priority over the generic "ACTIVITY "
                            ' & cf.Name case.
                            Select Case Prefix

                                ' Known display names are redirected to the underscore column
                                ' names of the table, for example "Create Date" goes to "ACTIVITY
                                ' CREATE_DATE".
                                Case "ACTIVITY Create Date"
                                    Row.Item("ACTIVITY CREATE_DATE") = cf.GetValue(cActivity)

                                Case "ACTIVITY Cleared"
                                    ' The value is copied only when the descriptor is
                                    ' Boolean-typed; other descriptors with the same display name
                                    ' are skipped.
                                    If cf.ACTFieldType = FieldDataType.Boolean Then
                                        Row.Item("ACTIVITY IS_CLEARED") = cf.GetValue(cActivity)
                                    End If

                                Case "ACTIVITY Edit Date"
                                    Row.Item("ACTIVITY EDIT_DATE") = cf.GetValue(cActivity)

                                Case "ACTIVITY Occur End Time"
                                    Row.Item("ACTIVITY END_DATE_TIME") = cf.GetValue(cActivity)

                                Case "ACTIVITY Date"
                                    Row.Item("ACTIVITY START_DATE_TIME") = cf.GetValue(cActivity)

                                Case "ACTIVITY Private"
                                    Row.Item("ACTIVITY IS_PRIVATE") = cf.GetValue(cActivity)

                                ' Timeless descriptors write nothing here; the TIMELESS legacy
                                ' column further down still receives IsTimeless.
                                Case "ACTIVITY Timeless"

                                Case "ACTIVITY Location"

                                    Row.Item("ACTIVITY LOCATION") = cf.GetValue(cActivity)
                                    ' Besides the fixed column, the value is also copied under the
                                    ' field's internal name when the table has such a column; a
                                    ' missing column is ignored.
                                    Try
                                        Row.Item("ACTIVITY " & cf.Name) = cf.GetValue(cActivity)
                                    Catch ex As Exception

                                    End Try

                                Case "ACTIVITY Priority"

                                    Row.Item("ACTIVITY PRIORITY") = cf.GetValue(cActivity)
                                    Try
                                        Row.Item("ACTIVITY " & cf.Name) = cf.GetValue(cActivity)
                                    Catch ex As Exception

                                    End Try

                                Case "ACTIVITY Regarding"

                                    Row.Item("ACTIVITY REGARDING") = cf.GetValue(cActivity)
                                    Try
                                        Row.Item("ACTIVITY " & cf.Name) = cf.GetValue(cActivity)
                                    Catch ex As Exception

                                    End Try

                                Case "ACTIVITY Scheduled For"

                                    Row.Item("ACTIVITY ORGANIZER") = cf.GetValue(cActivity)
                                    Try
                                        Row.Item("ACTIVITY " & cf.Name) = cf.GetValue(cActivity)
                                    Catch ex As Exception

                                    End Try

                                Case "ACTIVITY Type"

                                    Row.Item("ACTIVITY ACTIVITY_TYPE") = cf.GetValue(cActivity)
                                    Try
                                        Row.Item("ACTIVITY " & cf.Name) = cf.GetValue(cActivity)
                                    Catch ex As Exception

                                    End Try
                                Case "ACTIVITY Is Alarmed"
                                    If cf.ACTFieldType = FieldDataType.Boolean Then
                                        Row.Item("ACTIVITY ALARMED") = cf.GetValue(cActivity)
                                    End If

                                ' This case expression is evaluated at run time per descriptor and
                                ' matches when Prefix equals "ACTIVITY " plus the internal name,
                                ' which happens when the display name equals the name, when it is
                                ' blank and the column name equals the name, or for DurationValue.
                                Case "ACTIVITY " & cf.Name

                                    Row.Item(Prefix) = cf.GetValue(cActivity)

                                    If cf.Name = "DurationValue" Then ' Duration value from the system is in ticks (ten-millionths of a second)
                                        ' For example, 18,000,000,000 ticks gives 18,000,000,000 /
                                        ' 10,000,000 / 60 = 30 minutes here and 0.5 in the hours
                                        ' column below.
                                        Row.Item(Prefix) = cf.GetValue(cActivity) / 10000000 / 60
                                        Row.Item("ACTIVITY DurationValueHours") = cf.GetValue(cActivity) / 10000000 / 60 / 60
                                    Else
                                        Row.Item(Prefix) = cf.GetValue(cActivity)
                                    End If

                                ' Any other display name is stored under "ACTIVITY " plus the
                                ' internal field name, and dropped silently if the table has no
                                ' such column.
                                Case Else

                                    Try
                                        Row.Item("ACTIVITY " & cf.Name) = cf.GetValue(cActivity)
                                    Catch ex As Exception
                                    End Try

                            End Select

                        Catch ex As Exception

                            ' A failure to read or store one field ends up here, so the column
                            ' keeps its default value and the loop moves on to the next
                            ' descriptor.
                            Dim throwaway As String = ""

                        End Try

                    Next

                    '---------------
                    ' old versions
                    '---------------
                    Row.Item("START_DATE_TIME") = cActivity.OccurTime
                    ' These legacy columns are filled straight from Activity properties whatever
                    ' the descriptor list holds, so they are present even when no descriptor maps
                    ' them.
                    Row.Item("PRIORITY") = cActivity.PriorityName
                    Row.Item("ACTIVITY_TYPE") = cActivity.TypeName
                    Row.Item("ACTIVITY TYPENAME") = cActivity.TypeName
                    Row.Item("CREATE_DATE") = cActivity.CreateDate
                    Row.Item("EDIT_DATE") = cActivity.EditDate
                    Row.Item("END_DATE_TIME") = cActivity.OccurEndTime
                    Row.Item("IS_CLEARED") = cActivity.IsCleared
                    Row.Item("TIMELESS") = cActivity.IsTimeless
                    Row.Item("LAST_EDITED_BY") = cActivity.ScheduledFor
                    Row.Item("ORGANIZER") = cActivity.Organizer
                    Row.Item("IS_PRIVATE") = cActivity.IsPrivate
                    Row.Item("RECORD_CREATOR") = cActivity.ScheduledBy
                    Row.Item("START_DATE_TIME") = cActivity.OccurTime
                    ' The row joins the table only after all of its fields are set, so a row that
                    ' is half built is never visible in Rows.
                    cDataTable.Rows.Add(Row)

                Next

            End If

            ' Marks every added row as Unchanged, so callers that check RowState or call
            ' GetChanges see no pending additions.
            cDataTable.AcceptChanges()

            Return cDataTable

        Catch ex As Exception

            Throw ex

        End Try
    End Function

    ''' <summary>
    ''' Converts a caller-supplied ActivityList without any query or occurrence handling; it maps
    ''' fewer fields than the first overload, sets no legacy columns and gives DurationValue no tick
    ''' conversion.
    ''' </summary>
    Public Shared Function GetActivitiesAsDataTable(ByVal HostFramework As ActFramework, _
                                                    ByVal cActivityList As ActivityList, _
                                                    ByVal ActivityFieldDescriptors As ArrayList) As DataTable

        Try

            ' The layout comes from the "EntityItems" schema, so the column names written below
            ' must exist there.
            Dim cDataTable As DataTable = GetDataTableFromFieldDescriptors(HostFramework, "EntityItems")

            Dim Prefix As String = String.Empty

            '-----------------------------------------------------'
            ' loop through activities creating rows
            '-----------------------------------------------------'
            If cActivityList IsNot Nothing Then

                ' A list that is Nothing gives an empty table with the full column layout;
                ' otherwise rows follow the order of the list.
                For Each cActivity As Activity In cActivityList

                    Dim Row As DataRow = cDataTable.NewRow
                    Row.Item("ACTIVITY ACTIVITYID") = cActivity.ActivityId

                    For Each cf As DBFieldDescriptor In ActivityFieldDescriptors

                        ' The key is built the same way as in the first overload, except that no
                        ' DurationValue override is applied.
                        If cf.DisplayName = Nothing Then
                            Prefix = "ACTIVITY " & cf.ColumnName
                        Else
                            Prefix = "ACTIVITY " & cf.DisplayName
                        End If

                        Try

                            ' There is no Case Else, so any descriptor whose key is not listed
                            ' here leaves no value in the row.
                            Select Case _
                                Prefix
                                Case "ACTIVITY Create Date"

                                    Row.Item("ACTIVITY CREATE_DATE") = cf.GetValue(cActivity)

                                Case "ACTIVITY Cleared"
                                    If cf.ACTFieldType = FieldDataType.Boolean Then
                                        Row.Item("ACTIVITY IS_CLEARED") = cf.GetValue(cActivity)
                                    End If
                                Case "ACTIVITY Edit Date"

                                    Row.Item("ACTIVITY EDIT_DATE") = cf.GetValue(cActivity)

                                Case "ACTIVITY Occur End Time"

                                    Row.Item("ACTIVITY END_DATE_TIME") = cf.GetValue(cActivity)

                                Case "ACTIVITY Date"

                                    Row.Item("ACTIVITY START_DATE_TIME") = cf.GetValue(cActivity)

                                Case "ACTIVITY Private"

                                    Row.Item("ACTIVITY IS_PRIVATE") = cf.GetValue(cActivity)

                                ' Timeless, Location, Priority and Regarding match but write
                                ' nothing, so those fields stay at their column defaults.
                                Case "ACTIVITY Timeless"

                                Case "ACTIVITY Location"

                                Case "ACTIVITY Priority"

                                Case "ACTIVITY Regarding"

                                Case "ACTIVITY Scheduled For"

                                    Row.Item("ACTIVITY ORGANIZER") = cf.GetValue(cActivity)

                                ' Scheduled By is mapped only in this overload, into the
                                ' RECORD_CREATOR column.
                                Case "ACTIVITY Scheduled By"

                                    Row.Item("ACTIVITY RECORD_CREATOR") = cf.GetValue(cActivity)

                                Case "ACTIVITY Type"

                                    Row.Item("ACTIVITY ACTIVITY_TYPE") = cf.GetValue(cActivity)

                                Case "ACTIVITY Is Alarmed"
                                    If cf.ACTFieldType = FieldDataType.Boolean Then
                                        Row.Item("ACTIVITY ALARMED") = cf.GetValue(cActivity)
                                    End If
                                Case "Unknown"

                                    Row.Item("ACTIVITY CLEARED_DATES") = cf.GetValue(cActivity)

                            End Select

                        Catch ex As Exception

                            ' A failure on a single field is swallowed, so the row is still added
                            ' with that column left at its default.
                            Dim throwaway As String = ""

                        End Try

                    Next

                    ' Only ACTIVITYID is certain to be set on each row; all other columns depend
                    ' on the descriptors that were passed in.
                    cDataTable.Rows.Add(Row)

                Next

            End If

            ' As in the first overload, the rows are committed so that the returned table reports
            ' no pending changes.
            cDataTable.AcceptChanges()

            Return cDataTable

        Catch ex As Exception

            Throw ex

        End Try
    End Function

#End Region

End Class
