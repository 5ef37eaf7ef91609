Imports Gallanex.Common.Data.SQL
Imports Act.Framework.Activities
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators

' 007's UpdateActivitiesProjectTotals for one activity, joined here from 007's copy of this class (its
' AttachedToActivity, the copy built, calls it); the built 006 copy has only the version over an activity list.
Partial Public Class CustomSubEntityRelations


    ''' <summary>
    ''' Recomputes the roll-up fields of the project that Activity is linked to. Returns True
    ''' only when every roll-up alias exists on that project's table. Returns False when the
    ''' custom tables are missing, the activity has no project link, or the project record is
    ''' not found.
    ''' </summary>
    Public Shared Function UpdateActivitiesProjectTotals(ByVal HostFramework As Act.Framework.ActFramework, _
         ByVal EntityDataMode As EntityDataMode, _
         ByVal Activity As Act.Framework.Activities.Activity, _
         ByVal ProjectSubEntityGallanex As CustomSubEntityGallanex, _
         ByVal cEntityManagerExtended As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex), _
         ByVal cEntityManagerRelation As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)) As Boolean

        Try

            ' Exit Function returns False here, the same result as "no project link", when
            ' either custom table is missing.
            If Not CustomSubEntityRelations.ExtendedCustomTablesInstalled(HostFramework) Then Exit Function

            Dim ProjectEntityID As Guid
            Dim cEntityManagerProject As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex) = CustomSubEntity.GetEntityManager(HostFramework, ACTData.GALLANEX_RELATION_ENTITY_NAME)
            Dim strActTableName As String = ACTData.GetTableName(ACTData.ACTTableName.TBL_ACTIVITY)
            ' ProjectEntityID is never assigned, so Guid.Empty is passed as the parent ID. The
            ' activity ID and the activity table name select the rows.
            Dim dsRelation As DataSet = GetRelationEntityDataSet(HostFramework, EntityDataMode, cEntityManagerProject, Nothing, ProjectEntityID, Nothing, Activity.ActivityId, ACTData.GetTableName(ACTData.ACTTableName.TBL_ACTIVITY))
            ' An activity with no project link returns False and touches no record. Only the
            ' first relation row is used below.
            If dsRelation.Tables(0).Rows.Count = 0 Then Return False

            Dim lSucces As Boolean = True
            Dim cEntityManagerParent As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing
            cEntityManagerParent = CustomSubEntity.GetEntityManager(HostFramework, CStr(dsRelation.Tables(0).Rows(0)("ParentEntityName")))

            ' Callers that already hold the project record can pass it in to skip this lookup.
            ' Otherwise the parent ID string from the relation row is parsed back into a Guid.
            If ProjectSubEntityGallanex Is Nothing Then
                Dim ParentEntityID As Guid = New Guid(dsRelation.Tables(0).Rows(0)("ParentEntityID").ToString)
                ProjectSubEntityGallanex = CustomSubEntity.GetCustomSubEntityByGuid(ParentEntityID, cEntityManagerParent)
            End If

            ' Totals are rebuilt from every activity linked to the project (status mode All),
            ' not adjusted by the activity passed in. The result is therefore the same
            ' whichever linked activity triggered the call. Each linked activity needs its own
            ' extended-value lookup, so cost grows with the number of activities.
            If Not ProjectSubEntityGallanex Is Nothing Then

                ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                '   ACTIVITIES TOTALS
                '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''


                Dim ActivityList As Act.Framework.Activities.ActivityList = getActivityList(HostFramework, EntityDataMode, Nothing, New Guid(dsRelation.Tables(0).Rows(0)("ParentEntityID").ToString), dsRelation.Tables(0).Rows(0)("ParentEntityName").ToString, Gallanex.Common.Utilities.GallanexEnumorators.ActivityStatusMode.All)

                Dim intOPENActivitiesCount As Integer = 0
                Dim intClosedActivitiesCount As Integer = 0
                Dim intOPENActivitiesDuration As Integer = 0
                Dim intClosedActivitiesDuration As Integer = 0
                Dim COpenBillingIncrmentDuration As Integer = 0
                Dim cClosedBillingIncrmentDuration As Integer = 0
                Dim CopenBillingIncrment As Integer = 0
                Dim cClosedBillingIncrment As Integer = 0
                Dim dtNextStart As DateTime = Nothing

                For Each actloop As Act.Framework.Activities.Activity In ActivityList

                    ' total time billable
                    Dim decimalBillingTime As Decimal = 0
                    ' The Object result is converted on assignment, so a Nothing value becomes
                    ' 0. A non-numeric value throws InvalidCastException, which ends the whole
                    ' update.
                    decimalBillingTime = getActivityExtendedValue(HostFramework, EntityDataMode, "Activity Billable Increment", actloop, cEntityManagerExtended, cEntityManagerRelation)
                    If actloop.IsCleared = True Then
                        'Closed Activities
                        intClosedActivitiesCount += 1
                        ' The code treats DurationValue as 100-ns ticks: 10,000,000 per
                        ' second, then 60 per minute, so totals are in minutes. A 90-minute
                        ' activity holds 54,000,000,000 and adds 90. The Double result is
                        ' rounded (to even at .5) on each addition into the Integer total.
                        intClosedActivitiesDuration += actloop.DurationValue / 10000000 / 60

                        'extended time
                        cClosedBillingIncrmentDuration += decimalBillingTime
                        ' Every closed activity is counted whether or not it carries a
                        ' billable value, so the billable counts always equal the open and
                        ' closed activity counts.
                        cClosedBillingIncrment += 1

                    Else
                        'Open Activities
                        intOPENActivitiesCount += 1
                        intOPENActivitiesDuration += actloop.DurationValue / 10000000 / 60

                        'first activity start-time
                        If dtNextStart = DateTime.MinValue Then dtNextStart = actloop.StartTime
                        If actloop.StartTime < dtNextStart Then dtNextStart = actloop.StartTime


                        'extened time
                        COpenBillingIncrmentDuration += decimalBillingTime
                        CopenBillingIncrment += 1
                    End If



                Next
                Dim sfParent As Act.Framework.CustomEntities.CustomEntityFieldDescriptor

                sfParent = GetFieldDescriptorByAlias("Activities Count", cEntityManagerParent)
                ' Each roll-up field is optional. A missing alias only clears lSucces, the
                ' other fields are still written, and the record is still saved. So False
                ' means "saved with some fields missing", not "nothing saved".
                If sfParent IsNot Nothing Then
                    CType(sfParent, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(ProjectSubEntityGallanex, intOPENActivitiesCount + intClosedActivitiesCount)
                Else : lSucces = False : End If

                sfParent = GetFieldDescriptorByAlias("Activities Count Open", cEntityManagerParent)
                If sfParent IsNot Nothing Then
                    CType(sfParent, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(ProjectSubEntityGallanex, intOPENActivitiesCount)
                Else : lSucces = False : End If


                sfParent = GetFieldDescriptorByAlias("Activities Count Closed", cEntityManagerParent)
                If sfParent IsNot Nothing Then
                    CType(sfParent, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(ProjectSubEntityGallanex, intClosedActivitiesCount)

                Else : lSucces = False : End If


                sfParent = GetFieldDescriptorByAlias("Activities Count Percentage", cEntityManagerParent)
                If sfParent IsNot Nothing Then
                    ' This is the closed share of the total. For example, 3 closed and 1 open
                    ' writes 0.75; Integer / Integer yields a Double, so nothing truncates to
                    ' 0. When open is 0, including when there are no activities at all, closed
                    ' equals the total and 1 is written. Closed 0 with open activities writes
                    ' 0.
                    If intOPENActivitiesCount <> 0 And intClosedActivitiesCount <> 0 Then
                        CType(sfParent, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(ProjectSubEntityGallanex, Convert.ToDecimal(intClosedActivitiesCount / (intOPENActivitiesCount + intClosedActivitiesCount)))
                    ElseIf intClosedActivitiesCount = (intOPENActivitiesCount + intClosedActivitiesCount) Then
                        CType(sfParent, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(ProjectSubEntityGallanex, Decimal.One)
                    Else
                        CType(sfParent, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(ProjectSubEntityGallanex, Decimal.Zero)
                    End If
                Else : lSucces = False : End If


                sfParent = GetFieldDescriptorByAlias("Activities Next Date", cEntityManagerParent)
                If sfParent IsNot Nothing Then
                    ' With no open activities the marker is still MinValue, so the field is
                    ' cleared with DBNull rather than written as 1/1/0001.
                    If dtNextStart = DateTime.MinValue Then
                        CType(sfParent, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(ProjectSubEntityGallanex, DBNull.Value)
                    Else
                        CType(sfParent, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(ProjectSubEntityGallanex, dtNextStart)
                    End If
                Else : lSucces = False : End If


                sfParent = GetFieldDescriptorByAlias("Activities Duration", cEntityManagerParent)
                If sfParent IsNot Nothing Then
                    CType(sfParent, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(ProjectSubEntityGallanex, intOPENActivitiesDuration + intClosedActivitiesDuration)
                Else : lSucces = False : End If

                sfParent = GetFieldDescriptorByAlias("Activities Duration Open", cEntityManagerParent)
                If sfParent IsNot Nothing Then
                    CType(sfParent, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(ProjectSubEntityGallanex, intOPENActivitiesDuration)
                Else : lSucces = False : End If

                sfParent = GetFieldDescriptorByAlias("Activities Duration Closed", cEntityManagerParent)
                If sfParent IsNot Nothing Then
                    CType(sfParent, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(ProjectSubEntityGallanex, intClosedActivitiesDuration)
                Else : lSucces = False : End If

                sfParent = GetFieldDescriptorByAlias("Activities Duration Percentage", cEntityManagerParent)
                If sfParent IsNot Nothing Then
                    ' Same rule as the count percentage, applied to minutes: 45 closed and 15
                    ' open minutes writes 0.75, and 0 and 0 writes 1.
                    If intOPENActivitiesDuration <> 0 And intClosedActivitiesDuration <> 0 Then
                        CType(sfParent, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(ProjectSubEntityGallanex, Convert.ToDecimal(intClosedActivitiesDuration / (intOPENActivitiesDuration + intClosedActivitiesDuration)))
                    ElseIf intClosedActivitiesDuration = (intOPENActivitiesDuration + intClosedActivitiesDuration) Then
                        CType(sfParent, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(ProjectSubEntityGallanex, Decimal.One)
                    Else
                        CType(sfParent, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(ProjectSubEntityGallanex, Decimal.Zero)
                    End If
                Else : lSucces = False : End If


                ' extended time
                Dim FieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor

                FieldDescriptor = GetFieldDescriptorByAlias("Activities Billable Duration", cEntityManagerParent)
                If FieldDescriptor IsNot Nothing Then
                    CType(FieldDescriptor, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(ProjectSubEntityGallanex, COpenBillingIncrmentDuration + cClosedBillingIncrmentDuration)
                Else : lSucces = False : End If

                FieldDescriptor = GetFieldDescriptorByAlias("Activities Billable Duration Open", cEntityManagerParent)
                If FieldDescriptor IsNot Nothing Then
                    CType(FieldDescriptor, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(ProjectSubEntityGallanex, COpenBillingIncrmentDuration)
                Else : lSucces = False : End If

                FieldDescriptor = GetFieldDescriptorByAlias("Activities Billable Duration Closed", cEntityManagerParent)
                If FieldDescriptor IsNot Nothing Then
                    CType(FieldDescriptor, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(ProjectSubEntityGallanex, cClosedBillingIncrmentDuration)
                Else : lSucces = False : End If


                FieldDescriptor = GetFieldDescriptorByAlias("Activities Billable Duration Percentage", cEntityManagerParent)
                If FieldDescriptor IsNot Nothing Then

                    ' Same rule, applied to the rounded billable totals: 6 closed and 2 open
                    ' writes 0.75.
                    If COpenBillingIncrmentDuration <> 0 And cClosedBillingIncrmentDuration <> 0 Then
                        CType(FieldDescriptor, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(ProjectSubEntityGallanex, Convert.ToDecimal(cClosedBillingIncrmentDuration / (COpenBillingIncrmentDuration + cClosedBillingIncrmentDuration)))
                    ElseIf cClosedBillingIncrmentDuration = (COpenBillingIncrmentDuration + cClosedBillingIncrmentDuration) Then
                        CType(FieldDescriptor, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(ProjectSubEntityGallanex, Decimal.One)
                    Else
                        CType(FieldDescriptor, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(ProjectSubEntityGallanex, Decimal.Zero)
                    End If

                Else : lSucces = False : End If


                FieldDescriptor = Nothing
                FieldDescriptor = GetFieldDescriptorByAlias("Activities Billable Count", cEntityManagerParent)
                If FieldDescriptor IsNot Nothing Then
                    CType(FieldDescriptor, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(ProjectSubEntityGallanex, CopenBillingIncrment + cClosedBillingIncrment)
                Else : lSucces = False : End If

                FieldDescriptor = GetFieldDescriptorByAlias("Activities Billable Count Open", cEntityManagerParent)
                If FieldDescriptor IsNot Nothing Then
                    CType(FieldDescriptor, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(ProjectSubEntityGallanex, CopenBillingIncrment)
                Else : lSucces = False : End If

                FieldDescriptor = GetFieldDescriptorByAlias("Activities Billable Count Closed", cEntityManagerParent)
                If FieldDescriptor IsNot Nothing Then
                    CType(FieldDescriptor, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(ProjectSubEntityGallanex, cClosedBillingIncrment)
                Else : lSucces = False : End If


                FieldDescriptor = GetFieldDescriptorByAlias("Activities Billable Count Percentage", cEntityManagerParent)
                If FieldDescriptor IsNot Nothing Then

                    ' Same rule; since the billable counts equal the activity counts, this
                    ' always matches Activities Count Percentage.
                    If CopenBillingIncrment <> 0 And cClosedBillingIncrment <> 0 Then
                        CType(FieldDescriptor, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(ProjectSubEntityGallanex, Convert.ToDecimal(cClosedBillingIncrment / (CopenBillingIncrment + cClosedBillingIncrment)))
                    ElseIf cClosedBillingIncrment = (CopenBillingIncrment + cClosedBillingIncrment) Then
                        CType(FieldDescriptor, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(ProjectSubEntityGallanex, Decimal.One)
                    Else
                        CType(FieldDescriptor, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(ProjectSubEntityGallanex, Decimal.Zero)
                    End If

                Else : lSucces = False : End If


                ' A single Update saves all roll-up fields together, after every SetValue.
                CType(ProjectSubEntityGallanex, Act.Framework.MutableEntities.MutableEntity).Update()
                Return lSucces

            End If


        Catch ex As Exception
            Throw ex
        End Try
    End Function

End Class
