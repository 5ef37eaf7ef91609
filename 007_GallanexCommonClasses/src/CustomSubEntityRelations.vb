' Creates and uses custom tables: a relation table whose rows link a parent record to a child
' record by GUID text and table name, a one-to-one extended activity table, an extended
' opportunity table and an optional Projects table. Project links store the project as parent and
' the activity as child. Extended-record links store the activity as parent and the extended
' record as child. GetRelationRow is the shared lookup; it can create a missing link and then read
' it back. The installer must create the relation and extended activity tables first, and the
' rollup then writes activity counts, durations and billable totals onto the linked project.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports Act.Framework.Contacts
Imports Act.Framework.Activities
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.Data.SQL


Partial Public Class CustomSubEntityRelations


    ''' <summary>
    ''' Creates the relation table that holds every link row used by this class. If a descriptor
    ''' with this title already exists, it returns True at once, so a second call creates nothing.
    ''' On any exception the error is logged and the function's default result, False, is returned.
    ''' </summary>
    Public Shared Function addRelationTable(ByVal HostFramework As Act.Framework.ActFramework) As Boolean
        Try
            Dim strTitle As String = ACTData.GALLANEX_RELATION_ENTITY_NAME
            Dim strName As String = ACTData.GALLANEX_RELATION_ENTITY_NAME
            Dim strDescription As String = "Relation table for Gallanex Add-ons"

            Dim DESCriptor As Act.Framework.CustomEntities.CustomEntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, strTitle)
            Dim CustomSubEntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing

            ' The presence check is by title. An existing table returns True before the cursor or
            ' the schema is touched.
            If Not CustomSubEntity.GetCustomEntityDescriptor(HostFramework, strTitle) Is Nothing Then Return True

            ' The current cursor is saved so it can be put back after the table is created; the
            ' wait cursor is shown while NewSubEntity runs.
            Dim mouseArrow As Windows.Forms.Cursor = Windows.Forms.Cursor.Current
            Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor ' shape of the mouse
            Dim datasetSchema As DataSet = DataSchema.CreateDataSetforSchema()
            ' The schema comes from the "Schema" table of the dataset built just above, and the
            ' parent is passed as the value 1 cast to ParentEntity.
            DESCriptor = CustomSubEntity.NewSubEntity( _
                            HostFramework, _
                            strTitle, _
                            strName, _
                            CType(1, Act.Framework.CustomEntities.ParentEntity), _
                            True, _
                            strDescription, _
                            datasetSchema.Tables("Schema") _
                            )
            Windows.Forms.Cursor.Current = mouseArrow
            Return True

        Catch ex As Exception
            LogError.Write(ex, "addRelationTable")
        End Try
    End Function
    ''' <summary>
    ''' Creates the one-to-one extended activity table, with the same exists-then-return-True
    ''' pattern as addRelationTable. Its columns come from the field template loaded below, and its
    ''' parent entity depends on the version of the running host application.
    ''' </summary>
    Public Shared Function addExtendedActivityTable(ByVal HostFramework As Act.Framework.ActFramework) As Boolean
        Try
            Dim strTitle As String = ACTData.GALLANEX_EXTENDED_ACTIVITY
            Dim strName As String = ACTData.GALLANEX_EXTENDED_ACTIVITY
            Dim strDescription As String = "Extended one-to-one table for activites"

            Dim DESCriptor As Act.Framework.CustomEntities.CustomEntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, strTitle)
            Dim CustomSubEntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing

            If Not CustomSubEntity.GetCustomEntityDescriptor(HostFramework, strTitle) Is Nothing Then Return True

            Dim mouseArrow As Windows.Forms.Cursor = Windows.Forms.Cursor.Current
            Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor ' shape of the mouse
            Dim datasetSchema As DataSet = DataSchema.CreateDataSetforSchema()
            ' The schema dataset is rebuilt from the named field template, so the new table's
            ' columns come from that template rather than from the plain schema.
            datasetSchema = DataSchema.PopulateDataSetfromTemplate("Gallanex Extened Activities fields", "ACTIVITY ")
            Dim ParentEntity As Act.Framework.CustomEntities.ParentEntity = 0
            If Reflection.Assembly.GetEntryAssembly().GetName().Version > New Version(12, 0, 0, 0) Then
                ParentEntity = Act.Framework.CustomEntities.ParentEntity.TBL_ACTIVITY
            Else
                ParentEntity = Act.Framework.CustomEntities.ParentEntity.TBL_OPPORTUNITY
            End If

            DESCriptor = CustomSubEntity.NewSubEntity( _
            HostFramework, _
            strTitle, _
            strName, _
            ParentEntity, _
            True, _
            strDescription, _
            datasetSchema.Tables("Schema") _
            )


            Windows.Forms.Cursor.Current = mouseArrow
            Return True
        Catch ex As Exception
            LogError.Write(ex, "addExtendedActivityTable")
        End Try
    End Function
    ''' <summary>
    ''' Creates the extended opportunity table with the plain schema. It returns True early when the
    ''' title already exists, and logs and returns False on an exception.
    ''' </summary>
    Public Shared Function addExtendedOpportunityTable(ByVal HostFramework As Act.Framework.ActFramework) As Boolean
        Try
            Dim strTitle As String = ACTData.GALLANEX_EXTENDED_OPPORTUNITY
            Dim strName As String = ACTData.GALLANEX_EXTENDED_OPPORTUNITY
            Dim strDescription As String = "Extended one-to-one table for opportunities"

            Dim DESCriptor As Act.Framework.CustomEntities.CustomEntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, strTitle)
            Dim CustomSubEntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing

            If Not CustomSubEntity.GetCustomEntityDescriptor(HostFramework, strTitle) Is Nothing Then Return True

            Dim mouseArrow As Windows.Forms.Cursor = Windows.Forms.Cursor.Current
            Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor ' shape of the mouse
            Dim datasetSchema As DataSet = DataSchema.CreateDataSetforSchema()

            ' Unlike the extended activity table, this one is parented to TBL_OPPORTUNITY whatever
            ' the host version is.
            DESCriptor = CustomSubEntity.NewSubEntity( _
                            HostFramework, _
                            strTitle, _
                            strName, _
                            Act.Framework.CustomEntities.ParentEntity.TBL_OPPORTUNITY, _
                            True, _
                            strDescription, _
                            datasetSchema.Tables("Schema") _
                            )
            Windows.Forms.Cursor.Current = mouseArrow
            Return True

        Catch ex As Exception
            LogError.Write(ex, "addExtendedOpportunityTable")
        End Try
    End Function


    ''' <summary>
    ''' Finds the relation row that links ParentEntityID/ParentEntityName to
    ''' ChildEntityID/ChildEntityName through GetRelationEntityDataRow. When AddIfNotFound is set
    ''' and no row is found, it writes a new link with CreateRelationRow and queries again, so the
    ''' caller receives the row as read back from the table, not the entity object. It returns
    ''' Nothing when EntityManager is Nothing, or when the row is missing and AddIfNotFound is
    ''' False. Exceptions are passed on to the caller.
    ''' </summary>
    Public Shared Function GetRelationRow _
        ( _
        ByVal HostFramework As Act.Framework.ActFramework, _
        ByVal EntityDataMode As EntityDataMode, _
        ByVal EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex), _
        ByVal ParentEntityID As Guid, _
        ByVal ParentEntityName As String, _
        ByVal ChildEntityID As Guid, _
        ByVal ChildEntityName As String, _
        ByVal AddIfNotFound As Boolean _
        ) As DataRow
        Try
            ' Without a manager there is no table to search, so Nothing is returned before any
            ' lookup or creation.
            If EntityManager Is Nothing Then Return Nothing
            Dim strField As String = String.Empty
            If ChildEntityID.ToString = "00000000-0000-0000-0000-000000000000" Then
                ChildEntityID = Guid.Empty
            End If
            Dim foundRow As DataRow = Gallanex.Common.Data.SQL.GetRelationEntityDataRow(HostFramework, EntityDataMode, EntityManager, ParentEntityID, ParentEntityName, ChildEntityID, ChildEntityName, Nothing)
            ' The second lookup uses the same arguments. What CreateRelationRow stores must
            ' therefore match them exactly for the new row to be returned; if it still finds
            ' nothing, Nothing is returned.
            If AddIfNotFound And foundRow Is Nothing Then
                CustomSubEntityRelations.CreateRelationRow(HostFramework, EntityManager, ParentEntityID, ParentEntityName, ChildEntityID, ChildEntityName)
                foundRow = Gallanex.Common.Data.SQL.GetRelationEntityDataRow(HostFramework, EntityDataMode, EntityManager, ParentEntityID, ParentEntityName, ChildEntityID, ChildEntityName, Nothing)
            End If
            Return foundRow
        Catch ex As Exception
            Throw ex
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Adds one relation row through SubEntityItemAdd, then writes the parent and child GUIDs as
    ''' text and both table names into the fields aliased ParentEntityID, ParentEntityName,
    ''' ChildEntityID and ChildEntityName. EntityManager must be the relation table's manager: the
    ''' descriptors are looked up there, while the row itself is always added to the relation table.
    ''' All four aliases must exist, because no descriptor is checked for Nothing before use.
    ''' </summary>
    Public Shared Function CreateRelationRow _
        ( _
        ByVal HostFramework As Act.Framework.ActFramework, _
        ByVal EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex), _
        ByVal ParentEntityID As Guid, _
        ByVal strParentEntityName As String, _
        ByVal ChildEntityID As Guid, _
        ByVal ChildEntityName As String _
        ) As CustomSubEntityGallanex
        Try

            ' The new row is attached to the current user's own contact record, which GetMyRecord
            ' supplies as a contact list.
            Dim newEntity As CustomSubEntityGallanex = _
                CustomSubEntity.SubEntityItemAdd _
                ( _
                HostFramework, _
                ACTData.GALLANEX_RELATION_ENTITY_NAME, _
                HostFramework.Contacts.GetContactAsContactList(Contacts.GetMyRecord(HostFramework)), _
                Nothing, _
                Nothing _
                )


            Dim FieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
            FieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", EntityManager)
            ' GUIDs are stored as Guid.ToString text, the hyphenated 36-character form.
            ' DeleteRelationRow filters with the same form, so both sides must keep using it.
            CType(FieldDescriptor, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(newEntity, ParentEntityID.ToString)
            ' The parent and child names are the table names given by the caller. Any later lookup
            ' must pass exactly the same text to find this row.
            FieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", EntityManager)
            CType(FieldDescriptor, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(newEntity, strParentEntityName.ToString)

            FieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("ChildEntityID", EntityManager)
            CType(FieldDescriptor, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(newEntity, ChildEntityID.ToString)
            FieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("ChildEntityName", EntityManager)
            CType(FieldDescriptor, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(newEntity, ChildEntityName.ToString)
            ' Nothing is stored until Update runs, and the entity returned is the one that was
            ' saved.
            CType(newEntity, Act.Framework.MutableEntities.MutableEntity).Update()
            Return newEntity


        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Removes the link that names this activity as its child, which is how project links are
    ''' stored. Extended-record links name the activity as parent, so they are not matched. Only the
    ''' first matching row is deleted, even if several exist. Returns True when a row was deleted
    ''' and False when none matched; exceptions go to the caller.
    ''' </summary>
    Public Shared Function DeleteRelationRow _
     ( _
     ByVal HostFramework As Act.Framework.ActFramework, _
     ByVal EntityDataMode As EntityDataMode, _
     ByVal Activity As Act.Framework.Activities.Activity _
     ) As Boolean
        Try
            Dim EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
            Dim EntityList As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)
            ' The relation table's manager is fetched by name on each call, so the caller does not
            ' pass one in.
            EntityManager = CustomSubEntity.GetEntityManager(HostFramework, ACTData.GALLANEX_RELATION_ENTITY_NAME)
            Dim FilterCriterias(0) As Act.Framework.IFilterCriteria
            ' The filter compares the ChildEntityID text with the activity ID in Guid.ToString
            ' form, the same form CreateRelationRow writes.
            FilterCriterias(0) = CustomSubEntity.FilterCriteria(EntityManager, "ChildEntityID", Act.Framework.ComparisonFilterCriteria.Operation.Equals, Activity.ActivityId.ToString)
            EntityList = Nothing
            EntityList = CustomSubEntity.GetEntityList(EntityManager, Nothing, FilterCriterias)
            If EntityList.Count <> 0 Then
                EntityManager.DeleteCustomEntity(EntityList(0))
                Return True
            End If
            Return False
        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Returns Nothing on every call and neither reads nor changes any data.
    ''' </summary>
    Public Shared Function EditRelationRow() As DataRow
        Return Nothing

    End Function
#Region " Update Parent: PROJECT "

    ''' <summary>
    ''' Recomputes activity rollups on the parent that the given activity is linked to. It finds the
    ''' activity's link and opens the parent record, or uses ProjectSubEntityGallanex when one is
    ''' passed. It then loads every activity linked to that parent, splits them into cleared and
    ''' open sets, and writes counts, durations, billable totals, ratios and the earliest open start
    ''' date into aliased fields, saving once at the end. It returns True only if every aliased
    ''' field was found; missing fields are skipped, but the others are still written and saved.
    ''' </summary>
    Public Shared Function UpdateActivitiesProjectTotals(ByVal HostFramework As Act.Framework.ActFramework, _
         ByVal EntityDataMode As EntityDataMode, _
         ByVal Activity As Act.Framework.Activities.Activity, _
         ByVal ProjectSubEntityGallanex As CustomSubEntityGallanex, _
         ByVal cEntityManagerExtended As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex), _
         ByVal cEntityManagerRelation As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)) As Boolean

        Try

            ' Without both the extended activity table and the relation table there is nothing to
            ' read. Exit Function leaves the Boolean result at its default, False.
            If Not CustomSubEntityRelations.ExtendedCustomTablesInstalled(HostFramework) Then Exit Function

            Dim ProjectEntityID As Guid
            ' Despite the variable name, this is the relation table's manager, and it is the one
            ' the link lookup below searches.
            Dim cEntityManagerProject As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex) = CustomSubEntity.GetEntityManager(HostFramework, ACTData.GALLANEX_RELATION_ENTITY_NAME)
            Dim strActTableName As String = ACTData.GetTableName(ACTData.ACTTableName.TBL_ACTIVITY)
            ' ProjectEntityID is never assigned, so Guid.Empty and no parent name are passed along
            ' with the activity's ID and its table name. Only the first returned row is used
            ' below, as the activity's link to its parent.
            Dim dsRelation As DataSet = GetRelationEntityDataSet(HostFramework, EntityDataMode, cEntityManagerProject, Nothing, ProjectEntityID, Nothing, Activity.ActivityId, ACTData.GetTableName(ACTData.ACTTableName.TBL_ACTIVITY))
            ' An activity with no link returns False and writes nothing.
            If dsRelation.Tables(0).Rows.Count = 0 Then Return False

            Dim lSucces As Boolean = True
            Dim cEntityManagerParent As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing
            ' The parent manager is chosen by the ParentEntityName stored in the link row. The
            ' totals therefore go to whatever table that row names, not to a fixed Projects table.
            cEntityManagerParent = CustomSubEntity.GetEntityManager(HostFramework, CStr(dsRelation.Tables(0).Rows(0)("ParentEntityName")))

            ' A caller that already holds the parent record can pass it in and skip this lookup.
            ' Otherwise the record is fetched by the parent GUID text stored in the link row.
            If ProjectSubEntityGallanex Is Nothing Then
                Dim ParentEntityID As Guid = New Guid(dsRelation.Tables(0).Rows(0)("ParentEntityID").ToString)
                ProjectSubEntityGallanex = CustomSubEntity.GetCustomSubEntityByGuid(ParentEntityID, cEntityManagerParent)
            End If

            ' If the parent record cannot be loaded, nothing is written and the function ends
            ' without reaching a Return, which gives False.
            If Not ProjectSubEntityGallanex Is Nothing Then

                ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                '   ACTIVITIES TOTALS
                '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''


                Dim ActivityList As Act.Framework.Activities.ActivityList = getActivityList(HostFramework, EntityDataMode, Nothing, New Guid(dsRelation.Tables(0).Rows(0)("ParentEntityID").ToString), dsRelation.Tables(0).Rows(0)("ParentEntityName").ToString, Gallanex.Common.Utilities.GallanexEnumorators.ActivityStatusMode.All)

                ' The activity list holds every activity linked to the same parent (status mode
                ' All). These totals are therefore rebuilt from scratch on each call, not adjusted
                ' by the one activity that changed.
                Dim intOPENActivitiesCount As Integer = 0
                Dim intClosedActivitiesCount As Integer = 0
                Dim intOPENActivitiesDuration As Integer = 0
                Dim intClosedActivitiesDuration As Integer = 0
                Dim COpenBillingIncrmentDuration As Decimal = 0
                Dim cClosedBillingIncrmentDuration As Decimal = 0
                Dim CopenBillingIncrment As Integer = 0
                Dim cClosedBillingIncrment As Integer = 0
                ' Assigning Nothing to a DateTime gives DateTime.MinValue. The loop and the date
                ' field below use that value to mean that no open activity has been seen.
                Dim dtNextStart As DateTime = Nothing

                For Each actloop As Act.Framework.Activities.Activity In ActivityList

                    ' total time billable
                    Dim decimalBillingTime As Decimal = 0
                    ' The billable value comes from the activity's extended record. When the
                    ' record or the field is missing, Nothing comes back and converts to 0 here.
                    ' Such activities then add nothing to the billable totals but are still
                    ' counted in the billable counts.
                    decimalBillingTime = getActivityExtendedValue(HostFramework, EntityDataMode, "Activity Billable Increment", actloop, cEntityManagerExtended, cEntityManagerRelation)
                    ' IsCleared decides the bucket: cleared activities count as closed, and all
                    ' others count as open.
                    If actloop.IsCleared = True Then
                        'Closed Activities
                        intClosedActivitiesCount += 1
                        ' DurationValue is divided by 10,000,000 and then by 60, which gives a
                        ' Double. Under Option Strict Off the sum is converted back to Integer
                        ' with banker's rounding. For example, a DurationValue of 18,000,000,000
                        ' adds 30, and a running total of 10 plus 2.5 becomes 12.
                        intClosedActivitiesDuration += actloop.DurationValue / 10000000 / 60

                        'extended time
                        cClosedBillingIncrmentDuration += decimalBillingTime
                        ' The billable count goes up for every cleared activity, whether or not
                        ' its billable value was zero, and open activities are counted the same
                        ' way.
                        cClosedBillingIncrment += 1

                    Else
                        'Open Activities
                        intOPENActivitiesCount += 1
                        intOPENActivitiesDuration += actloop.DurationValue / 10000000 / 60

                        'first activity start-time
                        If dtNextStart = DateTime.MinValue Then dtNextStart = actloop.StartTime
                        ' Together with the test above, this keeps the earliest StartTime among
                        ' open activities. The first open activity sets it and later ones can only
                        ' lower it, so open activities at 10:00, 08:30 and 09:15 leave 08:30.
                        If actloop.StartTime < dtNextStart Then dtNextStart = actloop.StartTime


                        'extened time
                        COpenBillingIncrmentDuration += decimalBillingTime
                        CopenBillingIncrment += 1
                    End If



                Next
                ' Each block below looks up one aliased field on the parent table and writes its
                ' value if the field exists; otherwise it sets lSucces to False. A missing field
                ' never stops the later writes.
                Dim sfParent As Act.Framework.CustomEntities.CustomEntityFieldDescriptor

                sfParent = GetFieldDescriptorByAlias("Activities Count", cEntityManagerParent)
                If sfParent IsNot Nothing Then
                    ' The total count is the sum of the two buckets, which is the size of the
                    ' activity list.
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
                    ' This is the ratio of cleared activities to all activities. VB's / on two
                    ' Integers yields a Double, so 1 closed and 3 open give 0.25 rather than 0.
                    ' The ElseIf is reached when one count is zero. It holds when there are no
                    ' open activities, including an empty list (0 = 0 + 0), which writes 1. Open
                    ' activities with none closed write 0.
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
                    ' With no open activity the date field is cleared with DBNull.Value; otherwise
                    ' it gets the earliest open start time.
                    If dtNextStart = DateTime.MinValue Then
                        CType(sfParent, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(ProjectSubEntityGallanex, DBNull.Value)
                    Else
                        CType(sfParent, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(ProjectSubEntityGallanex, dtNextStart)
                    End If
                Else : lSucces = False : End If


                sfParent = GetFieldDescriptorByAlias("Activities Duration", cEntityManagerParent)
                If sfParent IsNot Nothing Then
                    ' The durations are the Integer sums built in the loop, and open plus closed
                    ' gives the total.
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
                    ' The same ratio rule as for the counts, applied to durations. 45 closed and
                    ' 135 open give 0.25, no open duration gives 1, and open duration with nothing
                    ' closed gives 0. A bucket whose durations all round to zero behaves as if it
                    ' were empty.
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
                    ' The billable totals are the Decimal sums of the extended values, written
                    ' without rounding.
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

                    ' Same rule, applied to the billable totals: 6 closed and 2 open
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
                ' The billable counts equal the open and closed activity counts above, because
                ' each activity adds one whatever its billable value.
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

                    ' Because the billable counts mirror the activity counts, this percentage
                    ' always matches the one written to Activities Count Percentage.
                    If CopenBillingIncrment <> 0 And cClosedBillingIncrment <> 0 Then
                        CType(FieldDescriptor, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(ProjectSubEntityGallanex, Convert.ToDecimal(cClosedBillingIncrment / (CopenBillingIncrment + cClosedBillingIncrment)))
                    ElseIf cClosedBillingIncrment = (CopenBillingIncrment + cClosedBillingIncrment) Then
                        CType(FieldDescriptor, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(ProjectSubEntityGallanex, Decimal.One)
                    Else
                        CType(FieldDescriptor, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(ProjectSubEntityGallanex, Decimal.Zero)
                    End If

                Else : lSucces = False : End If


                ' A single Update saves all the field writes above together. It runs even when
                ' some fields were missing, and the result then reports False.
                CType(ProjectSubEntityGallanex, Act.Framework.MutableEntities.MutableEntity).Update()
                Return lSucces

            End If


        Catch ex As Exception
            Throw ex
        End Try
    End Function


#End Region



#Region " Extended Activity (relation.) "

    ''' <summary>
    ''' Reads one field of an activity's extended record. The record is found through its relation
    ''' link by getActivityExtenedEntity, and the field is the descriptor that
    ''' GetFieldDescriptorByANYString returns for FieldAlias. The value comes back as Object, so
    ''' callers convert it; the rollup relies on a missing value turning into 0 as a Decimal.
    ''' </summary>
    Public Shared Function getActivityExtendedValue(ByVal HostFramework As Act.Framework.ActFramework, ByVal EntityDataMode As EntityDataMode, ByVal FieldAlias As String, ByVal Activity As Act.Framework.Activities.Activity, ByVal cEntityManagerExtended As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal cEntityManagerRelation As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)) As Object


        Try

            Dim cSubEntity As CustomSubEntityGallanex = getActivityExtenedEntity(HostFramework, EntityDataMode, Activity, cEntityManagerExtended, cEntityManagerRelation)
            Dim sf As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
            ' Returns Nothing when the field is not found or the activity has no extended
            ' record. This getter never creates an extended record; setActivityExtendedValue does.
            sf = GetFieldDescriptorByANYString(FieldAlias, cEntityManagerExtended)
            If sf IsNot Nothing AndAlso cSubEntity IsNot Nothing Then
                getActivityExtendedValue = CType(sf, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).GetValue(cSubEntity)
            Else : Return Nothing

            End If

        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Writes one field of an activity's extended record and saves it at once. When no record is
    ''' passed, setActivityExtenedEntity finds the existing one or creates it along with its
    ''' relation link. A call can therefore create a record even when the alias then turns out not
    ''' to exist and False is returned. Each call runs its own Update, so setting several fields
    ''' means several saves.
    ''' </summary>
    Public Shared Function setActivityExtendedValue _
        ( _
        ByVal HostFramework As Act.Framework.ActFramework, _
        ByVal EntityDataMode As EntityDataMode, _
        ByVal FieldAlias As String, _
        ByVal Activity As Act.Framework.Activities.Activity, _
        ByVal value As Object, _
        ByVal SubEntityActivityExtended As CustomSubEntityGallanex, _
        ByVal cEntityManagerExtended As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex), _
        ByVal cEntityManagerRelation As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex) _
        ) As Boolean
        Try
            If SubEntityActivityExtended Is Nothing Then SubEntityActivityExtended = setActivityExtenedEntity(HostFramework, EntityDataMode, Activity, cEntityManagerExtended, cEntityManagerRelation)

            Dim sf As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
            sf = GetFieldDescriptorByANYString(FieldAlias, cEntityManagerExtended)
            If sf IsNot Nothing Then
                ' A value that is Nothing clears the field. Any other value, including zero
                ' or False, is written as given.
                If value Is Nothing Then
                    CType(sf, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(SubEntityActivityExtended, Nothing)
                Else
                    CType(sf, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(SubEntityActivityExtended, value)
                End If

                CType(SubEntityActivityExtended, Act.Framework.MutableEntities.MutableEntity).Update()
                Return True

            Else : Return False
            End If
        Catch ex As Exception
            Throw ex
        End Try

    End Function

#Region " getActivityAttachedToProject -related methods "
    ''' <summary>
    ''' Links an activity to a project record and returns the link row, creating the row if it does
    ''' not exist yet. The project is the parent and the activity the child, with the child name
    ''' taken from ACTData.GetTableName for the activity table. getActivityAttachedToProject uses
    ''' the same values without creating anything.
    ''' </summary>
    Public Shared Function setActivityAttachedToProject _
        ( _
        ByVal HostFramework As Act.Framework.ActFramework, _
        ByVal EntityDataMode As EntityDataMode, _
        ByVal Activity As Act.Framework.Activities.Activity, _
        ByVal ProjectEntityID As Guid, _
        ByVal ProjectEntityName As String _
        ) As DataRow

        Dim entityManagerRelation As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex) = CustomSubEntity.GetEntityManager(HostFramework, ACTData.GALLANEX_RELATION_ENTITY_NAME)
        Dim strChildentityName As String = ACTData.GetTableName(ACTData.ACTTableName.TBL_ACTIVITY)
        Return GetRelationRow(HostFramework, EntityDataMode, entityManagerRelation, ProjectEntityID, ProjectEntityName, Activity.ActivityId, strChildentityName, True)
    End Function
    ''' <summary>
    ''' The read-only twin of setActivityAttachedToProject. It runs the same lookup with
    ''' AddIfNotFound False, so Nothing means this activity is not linked to that project.
    ''' </summary>
    Public Shared Function getActivityAttachedToProject _
        ( _
        ByVal HostFramework As Act.Framework.ActFramework, _
        ByVal EntityDataMode As EntityDataMode, _
        ByVal Activity As Act.Framework.Activities.Activity, _
        ByVal ProjectEntityID As Guid, _
        ByVal ProjectEntityName As String _
        ) As DataRow

        Dim entityManagerRelation As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex) = CustomSubEntity.GetEntityManager(HostFramework, ACTData.GALLANEX_RELATION_ENTITY_NAME)
        Dim strChildentityName As String = ACTData.GetTableName(ACTData.ACTTableName.TBL_ACTIVITY)
        Return GetRelationRow(HostFramework, EntityDataMode, entityManagerRelation, ProjectEntityID, ProjectEntityName, Activity.ActivityId, strChildentityName, False)
    End Function

    ''' <summary>
    ''' Answers whether the activity has a link to a record of the type managed by
    ''' EntityManagerProject. ContantParentID is left unset, so Guid.Empty is passed as the parent
    ''' ID, together with that manager's entity name, the activity ID and the activity table name.
    ''' The answer is whether the lookup returns a row; no row is created, because AddIfNotFound is
    ''' False.
    ''' </summary>
    Public Shared Function isActivityAttachedToProject(ByVal HostFramework As Act.Framework.ActFramework, ByVal EntityDataMode As EntityDataMode, ByVal Activity As Act.Framework.Activities.Activity, ByVal EntityManagerProject As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)) As Boolean
        Try
            Dim RelationEntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex) = CustomSubEntity.GetEntityManager(HostFramework, ACTData.GALLANEX_RELATION_ENTITY_NAME)
            Dim ContantParentID As Guid
            Dim ChildTableName As String = ACTData.GetTableName(ACTData.ACTTableName.TBL_ACTIVITY)
            Dim drFound As DataRow = GetRelationRow(HostFramework, EntityDataMode, RelationEntityManager, ContantParentID, CType(EntityManagerProject, Act.Framework.CustomEntities.CustomEntityManager(Of CustomSubEntityGallanex)).ManagedEntity.Name, Activity.ActivityId, ChildTableName, False)
            If drFound Is Nothing Then Return False Else Return True

        Catch ex As Exception
            Throw ex
        End Try

    End Function

#End Region
    ''' <summary>
    ''' Finds or creates the extended record for an activity, using the activity's current contacts.
    ''' It forwards to the seven-parameter overload with cEntityManagerExtended as both the creating
    ''' manager and the lookup manager. With no activity the contact list stays Nothing, and the
    ''' overload returns Nothing.
    ''' </summary>
    Public Shared Function setActivityExtenedEntity _
        ( _
        ByVal HostFramework As Act.Framework.ActFramework, _
        ByVal EntityDataMode As EntityDataMode, _
        ByVal Activity As Act.Framework.Activities.Activity, _
        ByVal cEntityManagerExtended As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex), _
        ByVal cEntityManagerRelation As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex) _
        ) As CustomSubEntityGallanex

        Try

            Dim ContactList As Act.Framework.Contacts.ContactList = Nothing
            If Activity IsNot Nothing Then _
                ContactList = Activities.GetCurrentContacts(HostFramework, Activity.ActivityContacts, False)
            Return setActivityExtenedEntity(HostFramework, EntityDataMode, cEntityManagerExtended, ContactList, Activity, cEntityManagerExtended, cEntityManagerRelation)


        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Returns the activity's extended record and creates one only when getActivityExtenedEntity
    ''' finds none, so repeated calls reuse one record as long as its link exists. A new record gets
    ''' ContactList (or the activity's current contacts when that is Nothing), its own
    ''' ParentEntityID/ParentEntityName fields when they exist, and a relation link from the
    ''' activity. Returns Nothing when EntityManager is Nothing or no contact list can be obtained.
    ''' Once contacts are present the activity must not be Nothing, because the lookup reads its ID.
    ''' </summary>
    Public Shared Function setActivityExtenedEntity _
       ( _
        ByVal HostFramework As Act.Framework.ActFramework, _
        ByVal EntityDataMode As EntityDataMode, _
        ByVal EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex), _
        ByVal ContactList As Act.Framework.Contacts.ContactList, _
        ByVal Activity As Act.Framework.Activities.Activity, _
        ByVal cEntityManagerExtended As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex), _
        ByVal cEntityManagerRelation As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex) _
       ) As CustomSubEntityGallanex


        Try
            If EntityManager Is Nothing Then Return Nothing
            If ContactList Is Nothing Then
                If Not Activity Is Nothing Then _
                    ContactList = Activities.GetCurrentContacts(HostFramework, Activity.ActivityContacts, False)
            End If


            ' The method looks up or creates a record only when it has a contact list; otherwise
            ' it falls through to Return Nothing.
            If Not ContactList Is Nothing Then
                If EntityManager Is Nothing Then Throw New ExceptionCustom.ACTEntityManagerIsNull("Entity manager was not found: SubEntityItemAddExtendedActivity")

                Dim NewEntity As CustomSubEntityGallanex = Nothing
                ' The lookup comes first, and the existing link decides whether a record already
                ' exists, which keeps one extended record per activity.
                NewEntity = getActivityExtenedEntity(HostFramework, EntityDataMode, Activity, cEntityManagerExtended, cEntityManagerRelation)
                If NewEntity Is Nothing Then
                    Dim FieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
                    NewEntity = CType((CType(EntityManager, Act.Framework.CustomEntities.CustomEntityManager(Of CustomSubEntityGallanex)).CreateEntity), CustomSubEntityGallanex)
                    ' Contacts are set before any field or Update, so the new record is saved
                    ' already attached to them.
                    NewEntity.SetContacts(ContactList)

                    Try

                        If Not Activity Is Nothing Then

                            ' These fields on the extended record are optional, and each is
                            ' written only if its alias exists. The activity ID is stored as GUID
                            ' text, and the parent name is the extended table's own name constant.
                            FieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", EntityManager)
                            If Not FieldDescriptor Is Nothing Then _
                                    CType(FieldDescriptor, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(NewEntity, Activity.ActivityId.ToString)

                            FieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", EntityManager)
                            If Not FieldDescriptor Is Nothing Then _
                                    CType(FieldDescriptor, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(NewEntity, ACTData.GALLANEX_EXTENDED_ACTIVITY)
                        End If
                        ' The record is saved before the link is written, so the link can refer to
                        ' its ID.
                        CType(NewEntity, Act.Framework.MutableEntities.MutableEntity).Update()

                        ' The link stores the activity as parent, with the parent name
                        ' TBL_ACTIVITY.ToString. That is the enum member's name, not the text
                        ' ACTData.GetTableName returns. getActivityExtenedEntity looks the link up
                        ' with exactly the same text, so the two calls must change together. The
                        ' new record's ID is the child, and AddIfNotFound is True.
                        GetRelationRow(HostFramework, EntityDataMode, cEntityManagerRelation, Activity.ActivityId, ACTData.ACTTableName.TBL_ACTIVITY.ToString, CType(NewEntity, Act.Framework.MutableEntities.MutableEntity).ID, ACTData.GALLANEX_EXTENDED_ACTIVITY, True)

                    Catch ex As Exception
                        ' Errors while filling the fields or writing the link are logged and
                        ' swallowed, and NewEntity is still returned. If the link was not written,
                        ' later lookups will not find this record.
                        LogError.Write(ex, "SetValue:ParentEntityID")
                    End Try

                End If

                Return NewEntity


            End If

        Catch
            ' A bare Throw re-raises the original exception with its stack trace intact.
            Throw
        End Try

        Return Nothing

    End Function

    ''' <summary>
    ''' Follows the activity's extended-record link: the relation row with the activity as parent
    ''' (parent name is TBL_ACTIVITY's enum text) and the extended table as child name. It then
    ''' loads the record whose GUID is in that row's ChildEntityID field. The local named
    ''' ParentEntityID is never set, so Guid.Empty is passed in the child-ID slot. Returns Nothing
    ''' when no link exists. A ChildEntityID that is not GUID text makes the Guid constructor throw,
    ''' and that exception reaches the caller.
    ''' </summary>
    Public Shared Function getActivityExtenedEntity _
        ( _
        ByVal HostFramework As Act.Framework.ActFramework, _
        ByVal EntityDataMode As EntityDataMode, _
        ByVal Activity As Act.Framework.Activities.Activity, _
        ByVal cEntityManagerExtended As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex), _
        ByVal cEntityManagerRelation As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex) _
        ) As CustomSubEntityGallanex
        Try
            Dim drGetRelation As DataRow
            Dim ParentEntityID As Guid
            drGetRelation = GetRelationRow(HostFramework, EntityDataMode, cEntityManagerRelation, Activity.ActivityId, ACTData.ACTTableName.TBL_ACTIVITY.ToString, ParentEntityID, ACTData.GALLANEX_EXTENDED_ACTIVITY, False)
            If drGetRelation Is Nothing Then Return Nothing

            Dim ChildID As New Guid(drGetRelation("ChildEntityID").ToString)
            Return GetCustomSubEntityByGuid(ChildID, cEntityManagerExtended)


        Catch ex As Exception
            Throw ex
        End Try


    End Function
    ''' <summary>
    ''' Returns the project record an activity is linked to. It runs the same lookup as
    ''' isActivityAttachedToProject and then loads the parent GUID from the found row through
    ''' EntityManagerProject. Returns Nothing when no link row is found.
    ''' </summary>
    Public Shared Function getProjectActitityIsAttachedTo(ByVal HostFramework As Act.Framework.ActFramework, ByVal EntityDataMode As EntityDataMode, ByVal ActivityID As Guid, ByVal EntityManagerProject As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)) As CustomSubEntityGallanex
        Try
            Dim RelationEntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex) = CustomSubEntity.GetEntityManager(HostFramework, ACTData.GALLANEX_RELATION_ENTITY_NAME)
            Dim ChildTableName As String = ACTData.GetTableName(ACTData.ACTTableName.TBL_ACTIVITY)
            Dim ContantParentID As Guid
            Dim drFound As DataRow
            drFound = GetRelationRow(HostFramework, EntityDataMode, RelationEntityManager, ContantParentID, CType(EntityManagerProject, Act.Framework.CustomEntities.CustomEntityManager(Of CustomSubEntityGallanex)).ManagedEntity.Name, ActivityID, ChildTableName, False)
            If drFound Is Nothing Then Return Nothing

            Dim CustomParentID As New Guid(drFound("ParentEntityID").ToString)
            Return CustomSubEntity.GetCustomSubEntityByGuid(CustomParentID, EntityManagerProject)


        Catch ex As Exception
            Throw ex
        End Try

    End Function


#End Region


#Region " Custom Tables Installed "

    ''' <summary>
    ''' True only when both the extended activity table and the relation table are defined. VB's Or
    ''' evaluates both lookups every time. On an exception the error is logged and the default False
    ''' is returned.
    ''' </summary>
    Public Shared Function ExtendedCustomTablesInstalled(ByVal HostFramework As Act.Framework.ActFramework) As Boolean
        Try
            If CustomSubEntity.GetCustomEntityDescriptor(HostFramework, ACTData.GALLANEX_EXTENDED_ACTIVITY) Is Nothing Or CustomSubEntity.GetCustomEntityDescriptor(HostFramework, ACTData.GALLANEX_RELATION_ENTITY_NAME) Is Nothing Then Return False
            Return True
        Catch ex As Exception
            LogError.Write(ex, "ExtendedCustomTablesInstalled:HostFramework")

        End Try
    End Function
    ''' <summary>
    ''' Ignores the calendar preferences argument and forwards to the overload below;
    ''' xxxPreferencesCVP plays no part.
    ''' </summary>
    Public Shared Function ExtendedCustomTablesInstalled(ByVal HostFramework As Act.Framework.ActFramework, ByVal xxxPreferencesCVP As Preferences_Calendar, ByVal PreferencesDIT As Preferences_Impact, ByVal dsSubEntities As DataSet, ByVal InstallProjectTable As Boolean, ByVal lDisplayDialog As Boolean) As Boolean
        Return ExtendedCustomTablesInstalled(HostFramework, PreferencesDIT, dsSubEntities, InstallProjectTable, lDisplayDialog)
    End Function
    ''' <summary>
    ''' Checks for the two required tables and tries to install them when either is missing. If both
    ''' already exist, nothing happens and the result is False. True is returned only after a Yes,
    ''' either from the user or because lDisplayDialog is False, and only when both add calls
    ''' succeeded. A user who may not modify the database gets a message and False. With
    ''' InstallProjectTable set, it also imports a Projects table from a template, registers its
    ''' view, adds sample records and offers to open the form designer.
    ''' </summary>
    Public Shared Function ExtendedCustomTablesInstalled(ByVal HostFramework As Act.Framework.ActFramework, ByVal PreferencesDIT As Preferences_Impact, ByVal dsSubEntities As DataSet, ByVal InstallProjectTable As Boolean, ByVal lDisplayDialog As Boolean) As Boolean

        Try
            If CustomSubEntity.GetCustomEntityDescriptor(HostFramework, ACTData.GALLANEX_EXTENDED_ACTIVITY) Is Nothing Or CustomSubEntity.GetCustomEntityDescriptor(HostFramework, ACTData.GALLANEX_RELATION_ENTITY_NAME) Is Nothing Then
                If ACTData.CanUserModifyDatabase(HostFramework) = False Then
                    If HostFramework.ActDatabase.IsSubscriber Then
                        MessageBox.Show("You cannot make changes to a remote database .", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else : MessageBox.Show("You do not have privileges to make changes to the database .", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                    Return False
                End If
                ' The welcome form is built and disposed even when it is not shown. With
                ' lDisplayDialog False the answer is taken as Yes, so the install runs without
                ' asking.
                Dim FormWelcome As New frmWelcomeExtendeTable(PreferencesDIT)
                Dim dlgResults As DialogResult = DialogResult.None
                If lDisplayDialog Then
                    dlgResults = FormWelcome.ShowDialog
                Else : dlgResults = DialogResult.Yes
                End If
                FormWelcome.Dispose()

                If dlgResults = DialogResult.Yes Then
                    ' The relation table is created before the extended activity table. Each
                    ' add call returns early if its table already exists, so a partly
                    ' installed pair is completed; a table that fails returns False.
                    If Not CustomSubEntityRelations.addRelationTable(HostFramework) Then Return False
                    If Not CustomSubEntityRelations.addExtendedActivityTable(HostFramework) Then Return False
                    If InstallProjectTable Then
                        ' The template path is under the user's Documents folder. VB strings have
                        ' no escape sequences, so every backslash is a literal character as
                        ' written.
                        Dim strPathTemplates As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Gallanex Impact V4\\\Gallanex.Templates\CustomView Templates\\"
                        Dim strFileName As String = strPathTemplates & "Project tracking with Activities.zip"
                        Dim ParentEntity As Act.Framework.CustomEntities.ParentEntity = 0
                        If Reflection.Assembly.GetEntryAssembly().GetName().Version > New Version(12, 0, 0, 0) Then
                            ParentEntity = Act.Framework.CustomEntities.ParentEntity.TBL_ACTIVITY
                        Else
                            ParentEntity = Act.Framework.CustomEntities.ParentEntity.TBL_OPPORTUNITY
                        End If



                        ' Without the template zip the Projects step is skipped with a warning
                        ' that names the path. The function still returns True, because the
                        ' relation and extended tables were added.
                        If IO.File.Exists(strFileName) Then
                            ' The import names the table Projects and uses the shared preferences
                            ' folder and the zip path. Its result decides whether the view row,
                            ' the sample data and the designer prompt follow.
                            If CustomSubEntity.ImportCustomTableSettings( _
                                HostFramework, _
                                "Projects", _
                                "Projects", _
                                "Project table for the Calendar Toolkit", _
                                ParentEntity, _
                                True, _
                                PreferencesDIT.PreferenceFolderShared, _
                                strFileName, _
                                String.Empty, _
                                True, _
                                True, _
                                True, _
                                True, _
                                True, _
                                True, _
                                True, _
                                True, _
                                True) _
                            Then
                                ' Registers the Projects table as a custom view with tab, menu and
                                ' view all switched on. Calendar display is also switched on, with
                                ' start, end and description taken from the same fields the sample
                                ' records fill below.
                                Dim dsNewRow As DataRow = dsSubEntities.Tables("CustomViews").NewRow
                                dsNewRow("ID") = Guid.NewGuid
                                dsSubEntities.Tables("CustomViews").Rows.Add(dsNewRow)
                                dsNewRow("icon") = Images.ConvertIconToBytes(Images.GetEmbeddedIcon("Gallanex.UI.CalendarProjects.ico"))
                                dsNewRow("bitmap") = Images.ConvertImageToBytes(Images.GetEmbeddedBitmap("Gallanex.UI.CalendarProjects.bmp"), Drawing.Imaging.ImageFormat.Bmp)
                                dsNewRow("DisplayName") = "Projects"
                                dsNewRow("Name") = "Projects"
                                dsNewRow("Description") = "Custom table for Projects Tracking"
                                dsNewRow("Tab") = True
                                dsNewRow("Menu") = True
                                dsNewRow("View") = True
                                dsNewRow("CalendarSwitch") = True
                                dsNewRow("CalendarStartDate") = "Start DateTime"
                                dsNewRow("CalendarEndDate") = "End DateTime"
                                dsNewRow("CalendarDescription") = "Project Name"
                                ' AcceptChanges marks the new row as Unchanged before the dataset
                                ' is handed to SaveSubEntitiesDataSet.
                                dsSubEntities.Tables("CustomViews").AcceptChanges()


                                PreferencesDIT.SaveSubEntitiesDataSet(dsSubEntities)


                                'ADD SOME DEMO DATA

                                Try
                                    ' Sample records are added through a BindingSource over the
                                    ' current user's Projects list. bsProject is declared Object,
                                    ' so AddNew is late-bound under Option Strict Off and its
                                    ' result is cast to CustomSubEntityGallanex on assignment.
                                    ' Each record is attached to the user's own contact, filled by
                                    ' field name and saved with Update.
                                    Dim EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex) = CustomSubEntity.GetEntityManager(HostFramework, "Projects")
                                    Dim bsProject As Object = New BindingSource
                                    Dim EntityList As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex) = CustomSubEntity.GetEntityList(EntityManager, HostFramework.Contacts.GetMyRecord(), Nothing, Nothing)
                                    bsProject.DataSource = EntityList
                                    Dim csProject As CustomSubEntityGallanex
                                    Dim FieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
                                    Dim dtStart As DateTime
                                    Dim dtEnd As DateTime


                                    csProject = bsProject.AddNew()
                                    csProject.SetContacts(HostFramework.Contacts.GetContactAsContactList(HostFramework.Contacts.GetMyRecord()))
                                    FieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString("Project Name", EntityManager)
                                    CType(FieldDescriptor, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(csProject, "Calendar Toolkit Rollout")

                                    FieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString("Location", EntityManager)
                                    CType(FieldDescriptor, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(csProject, "NYC USA")
                                    FieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString("Project Type", EntityManager)
                                    CType(FieldDescriptor, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(csProject, "Installation")
                                    FieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString("Project Lead", EntityManager)
                                    CType(FieldDescriptor, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(csProject, "Sam Rivera")
                                    FieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString("Status", EntityManager)
                                    CType(FieldDescriptor, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(csProject, "Prospect")

                                    FieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString("Description", EntityManager)
                                    CType(FieldDescriptor, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(csProject, "Installation of the Gallanex Calendar Toolkit as soon as possible.")

                                    ' Sample dates count from today at midnight: the three
                                    ' projects run from day 0 to 3, from day 1 to 4 and from day 4
                                    ' to 7.
                                    dtStart = Now.Date
                                    dtEnd = Now.Date.AddDays(3)

                                    FieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString("Start DateTime", EntityManager)
                                    CType(FieldDescriptor, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(csProject, dtStart)
                                    FieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString("End DateTime", EntityManager)
                                    CType(FieldDescriptor, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(csProject, dtEnd)

                                    CType(csProject, Act.Framework.MutableEntities.MutableEntity).Update()


                                    csProject = bsProject.AddNew()
                                    csProject.SetContacts(HostFramework.Contacts.GetContactAsContactList(HostFramework.Contacts.GetMyRecord()))
                                    FieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString("Project Name", EntityManager)
                                    CType(FieldDescriptor, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(csProject, "Calendar Toolkit")

                                    FieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString("Location", EntityManager)
                                    CType(FieldDescriptor, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(csProject, "London, UK")
                                    FieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString("Project Type", EntityManager)
                                    CType(FieldDescriptor, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(csProject, "Installation")
                                    FieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString("Project Lead", EntityManager)
                                    CType(FieldDescriptor, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(csProject, "Sam Rivera")
                                    FieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString("Status", EntityManager)
                                    CType(FieldDescriptor, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(csProject, "Key Customer")
                                    FieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString("Description", EntityManager)
                                    CType(FieldDescriptor, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(csProject, "Installation of the Gallanex Calendar Toolkit as soon as possible.")
                                    dtStart = Now.Date.AddDays(1)
                                    dtEnd = Now.Date.AddDays(4)

                                    FieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString("Start DateTime", EntityManager)
                                    CType(FieldDescriptor, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(csProject, dtStart)
                                    FieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString("End DateTime", EntityManager)
                                    CType(FieldDescriptor, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(csProject, dtEnd)

                                    CType(csProject, Act.Framework.MutableEntities.MutableEntity).Update()


                                    csProject = bsProject.AddNew()
                                    csProject.SetContacts(HostFramework.Contacts.GetContactAsContactList(HostFramework.Contacts.GetMyRecord()))
                                    FieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString("Project Name", EntityManager)
                                    CType(FieldDescriptor, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(csProject, "Oppportunity Toolkit")

                                    FieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString("Location", EntityManager)
                                    CType(FieldDescriptor, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(csProject, "Sydney NSW")
                                    FieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString("Project Type", EntityManager)
                                    CType(FieldDescriptor, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(csProject, "Installation")
                                    FieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString("Project Lead", EntityManager)
                                    CType(FieldDescriptor, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(csProject, "Sam Rivera")
                                    FieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString("Status", EntityManager)
                                    CType(FieldDescriptor, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(csProject, "Customer")
                                    FieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString("Description", EntityManager)
                                    CType(FieldDescriptor, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(csProject, "Installation of the Gallanex Calendar Toolkit as soon as possible.")
                                    dtStart = Now.Date.AddDays(4)
                                    dtEnd = Now.Date.AddDays(7)

                                    FieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString("Start DateTime", EntityManager)
                                    CType(FieldDescriptor, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(csProject, dtStart)
                                    FieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString("End DateTime", EntityManager)
                                    CType(FieldDescriptor, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(csProject, dtEnd)

                                    CType(csProject, Act.Framework.MutableEntities.MutableEntity).Update()


                                Catch ex As Exception

                                End Try

                                ' Any error while adding the sample records is silently ignored,
                                ' and the install continues with this prompt. Answering Yes opens
                                ' the designer only when Projects.dly exists in the shared
                                ' preferences folder; designer errors are logged, not raised.
                                If MessageBox.Show("A custom table named 'Projects' has been successfully added." & vbCr & vbCr & "Do you want to design the data-entry form now? " & vbCr, "Impact - Calendar View Plus", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then
                                    Try
                                        Dim strFileNameFormDefinition As String
                                        strFileNameFormDefinition = PreferencesDIT.PreferenceFolderShared & "Projects.dly"
                                        If IO.File.Exists(strFileNameFormDefinition) Then
                                            Dim EntityDescriptor As Object = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, "PROJECTS")
                                            Dim DesignActivity As New Gallanex.UI.Designer.DesignerShell(strFileNameFormDefinition, Nothing, "PROJECTS", HostFramework, EntityDescriptor, False, False)
                                            DesignActivity.ShowDialog()
                                        End If
                                    Catch ex As Exception
                                        LogError.Write(ex, "EditForm:PROJECTS")
                                    End Try
                                End If
                            Else : MessageBox.Show("File is missing: " & strFileName, "Impact - Calendar View Plus", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            End If

                        End If
                    End If


                    ' Reached after a Yes once both required tables were added, whether or not the
                    ' Projects step ran or succeeded.
                    Return True
                Else : Return False
                End If

            End If
            Return False

        Catch ex As Exception
            LogError.Write(ex, "ExtendedCustomTablesInstalled")

        End Try
        Return False
    End Function

#End Region

#Region " Track This Activity (Project) "
    ''' <summary>
    ''' Decides whether activities of a given type can be tracked into a project. Both custom tables
    ''' must exist. The first row of the first table in dsTypesProjects whose Column2 equals the
    ''' type name, compared after ToUpper on both sides, supplies isEnabled. No matching row gives
    ''' False. isEnabled is converted to Boolean implicitly; a value that cannot convert raises an
    ''' error that is logged, and False is returned.
    ''' </summary>
    Public Shared Function CanTrackActivity(ByVal HostFramework As Act.Framework.ActFramework, ByVal cActivityType As Act.Framework.Activities.ActivityType, ByVal dsTypesProjects As DataSet) As Boolean
        Try
            If CustomSubEntity.GetCustomEntityDescriptor(HostFramework, ACTData.GALLANEX_EXTENDED_ACTIVITY) Is Nothing Or CustomSubEntity.GetCustomEntityDescriptor(HostFramework, ACTData.GALLANEX_RELATION_ENTITY_NAME) Is Nothing Then Return False
            Dim lisEnable As Boolean = False
            For Each drActivityType As DataRow In dsTypesProjects.Tables(0).Rows
                If drActivityType("Column2").ToString.ToUpper = cActivityType.Name.ToString.ToUpper Then
                    lisEnable = drActivityType("isEnabled")
                    Exit For
                End If
            Next
            Return lisEnable

        Catch ex As Exception
            LogError.Write(ex, "CanTrackActivities")

        End Try
        Return False
    End Function
    ''' <summary>
    ''' Lets the user pick a project record and links the activity to it. The picker opens on the
    ''' opportunity table with the project manager's entity name. On OK the first selected entity's
    ''' ID becomes the link's parent, and the link is created if needed; Abort only shows a notice.
    ''' No Return statement is reached, so callers get False whatever was chosen.
    ''' </summary>
    Public Shared Function TrackActivityIntoProject _
        ( _
        ByVal HostApplication As Act.UI.ActApplication, _
        ByVal HostFramework As Act.Framework.ActFramework, _
        ByVal EntityDataMode As EntityDataMode, _
        ByVal Activity As Act.Framework.Activities.Activity, _
        ByVal EntityManagerProject As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex), _
        ByVal Preferences As Preferences_Impact _
        ) As Boolean

        If True Then
            Dim EntityPicker As New Gallanex.Common.Views.frmEntityPicker(HostApplication, HostFramework, ACTData.ACTTableName.TBL_OPPORTUNITY, CType(EntityManagerProject, Act.Framework.CustomEntities.CustomEntityManager(Of CustomSubEntityGallanex)).ManagedEntity.Name, Nothing, False, CType(EntityManagerProject, Act.Framework.CustomEntities.CustomEntityManager(Of CustomSubEntityGallanex)).ManagedEntity.Name)
            Dim dlgResults As System.Windows.Forms.DialogResult = EntityPicker.ShowDialog()
            If dlgResults = System.Windows.Forms.DialogResult.OK Then
                ' OK assumes at least one entity was selected, since element 0 is read.
                setActivityAttachedToProject(HostFramework, EntityDataMode, Activity, EntityPicker.SelectedEntityList(0).ID, CType(EntityManagerProject, Act.Framework.CustomEntities.CustomEntityManager(Of CustomSubEntityGallanex)).ManagedEntity.Name)
            ElseIf dlgResults = System.Windows.Forms.DialogResult.Abort Then
                MessageBox.Show("To be implemented soon.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Else
            Dim frmTrackProject As New frmSelectEntityAndSubItem(HostApplication, HostFramework, Preferences, CType(EntityManagerProject, Act.Framework.CustomEntities.CustomEntityManager(Of CustomSubEntityGallanex)).ManagedEntity.Name)
            If frmTrackProject.ShowDialog() = DialogResult.OK Then
                setActivityAttachedToProject(HostFramework, EntityDataMode, Activity, New Guid(frmTrackProject.GetSelectedParentEntityID.ToString), CType(EntityManagerProject, Act.Framework.CustomEntities.CustomEntityManager(Of CustomSubEntityGallanex)).ManagedEntity.Name)
            End If
        End If
    End Function

    Public Shared Function UpdateActivityExtendedFields(ByVal HostFramework As Act.Framework.ActFramework, ByVal Activity As Act.Framework.Activities.Activity) As Boolean

    End Function
    Public Shared Function UpdateActivitiesProjectTotals(ByVal HostFramework As Act.Framework.ActFramework, ByVal Activity As Act.Framework.Activities.Activity) As Boolean

    End Function

#Region " Open Enitty: (OpenEntry - OpenParent - Open ) "
    ''' <summary>
    ''' Opens the edit UI for the given sub-entity, using the manager found by EntityManagerName.
    ''' Does nothing when SubEntity is Nothing, and logs any error instead of raising it.
    ''' </summary>
    Public Shared Sub OpenEntity _
       ( _
       ByVal HostFramework As Act.Framework.ActFramework, _
       ByVal SubEntity As CustomSubEntityGallanex, _
       ByVal EntityManagerName As String, _
       ByVal EntityViewMode As EntityViewMode, _
       ByVal EntityTabMode As EntityTabMode _
       )
        Try
            Dim EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex) = CustomSubEntity.GetEntityManager(HostFramework, EntityManagerName)
            If Not SubEntity Is Nothing Then _
                            CustomSubEntity.SubEntityItemEdit(HostFramework, EntityViewMode, EntityTabMode, SubEntity, Nothing, EntityManager)
        Catch ex As Exception
            LogError.Write(ex, "OpenEntity")

        End Try
    End Sub

    ''' <summary>
    ''' Opens the project record the activity is linked to, read with EntityDataMode.Actual whatever
    ''' the caller's mode. Nothing opens when there is no link, and errors are logged.
    ''' </summary>
    Public Shared Sub OpenParent(ByVal HostFramework As Act.Framework.ActFramework, ByVal EntityManagerProject As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal Activity As Act.Framework.Activities.Activity, ByVal EntityViewMode As EntityViewMode, ByVal EntityTabMode As EntityTabMode)
        Try
            Dim ParentFieldValue As String = String.Empty
            Dim strFieldName As String = String.Empty
            Dim SubEntityGallanexProject As CustomSubEntityGallanex = getProjectSubEntity(HostFramework, EntityDataMode.Actual, EntityManagerProject, Activity)

            If Not SubEntityGallanexProject Is Nothing Then _
                CustomSubEntity.SubEntityItemEdit(HostFramework, EntityViewMode, EntityTabMode, SubEntityGallanexProject, Nothing, EntityManagerProject)
        Catch ex As Exception
            LogError.Write(ex, "OpenParent")

        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Returns the project record an activity is linked to. Returns Nothing when
    ''' EntityManagerProject is Nothing, when there is no link, or when an error occurs, which is
    ''' logged. The link is looked up twice: once by isActivityAttachedToProject and again by
    ''' getProjectActitityIsAttachedTo.
    ''' </summary>
    Public Shared Function getProjectSubEntity(ByVal HostFramework As Act.Framework.ActFramework, ByVal EntityDataMode As EntityDataMode, ByVal EntityManagerProject As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal Activity As Act.Framework.Activities.Activity) As CustomSubEntityGallanex
        Try
            If Not EntityManagerProject Is Nothing Then
                If isActivityAttachedToProject(HostFramework, EntityDataMode, Activity, EntityManagerProject) Then
                    Return getProjectActitityIsAttachedTo(HostFramework, EntityDataMode, Activity.ActivityId, EntityManagerProject)

                Else
                    Return Nothing

                End If


            End If
        Catch ex As Exception
            LogError.Write(ex, "getProjectSubEntity")

        End Try
        Return Nothing
    End Function



    ''' <summary>
    ''' Links the activity to the parent whose GUID is given as text, creating the link if missing,
    ''' and returns Nothing in every case. Text that is not a GUID makes the Guid constructor throw;
    ''' the error is logged and Nothing is returned.
    ''' </summary>
    Public Shared Function setProjectSubEntity(ByVal HostFramework As Act.Framework.ActFramework, ByVal EntityDataMode As EntityDataMode, ByVal Activity As Act.Framework.Activities.Activity, ByVal ParentEntityID As String, ByVal ParentEntityName As String) As CustomSubEntityGallanex

        Try
            setActivityAttachedToProject(HostFramework, EntityDataMode, Activity, New Guid(ParentEntityID.ToString), ParentEntityName)

            Return Nothing


        Catch ex As Exception
            LogError.Write(ex, "getProjectSubEntity")

        End Try
        Return Nothing
    End Function

#End Region

End Class
