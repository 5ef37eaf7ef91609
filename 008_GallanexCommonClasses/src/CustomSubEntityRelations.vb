' Creates three custom sub-entity tables in the Act framework and uses them to attach activities
' to project records and to roll activity data up into project totals. The three tables are a
' relation table of text-keyed parent/child links, a one-to-one extended table for activities and
' one for opportunities. The class keeps no fields of its own: every link, extended value and
' total lives in those tables or in preference strings, and each call reads them again.
' GetRelationRow is the shared link lookup, and when asked it writes a row through
' CreateRelationRow and reads it back. An activity reaches its extended record through a link
' where the activity is the parent, and reaches its project through a link where the activity is
' the child; the set functions create these links when missing, and the get functions only read.
' ExtendedCustomTablesInstalled drives installation: it checks rights, may ask the user, creates
' the tables, and can import a Projects table with a view entry and sample records.
Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.Shared
Imports Act.Framework.Activities
Imports Act.Framework.CustomEntities
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes.Objects
Imports System.Reflection
Imports System.Windows.Forms

Partial Public Class CustomSubEntityRelations

    ''' <summary>
    ''' Creates the relation table as a sub-entity of Contacts when it does not exist yet. Its name
    ''' and nickname are both the relation-name constant, which the lookups by name elsewhere in
    ''' this class also use. The result is True when the table already existed or NewSubEntity
    ''' returned. It is False only after an exception, which is logged and not thrown, so callers
    ''' such as the installer must check the result.
    ''' </summary>
    Public Shared Function addRelationTable(ByVal HostFramework As ActFramework) As Boolean
        Try
            ' Every method here that finds the relation table by name uses this same constant, so
            ' all existing links depend on it staying the same.
            Dim bentityName As String = ACTData.GALLANEX_RELATION_ENTITY_NAME
            Dim bentityNickname As String = ACTData.GALLANEX_RELATION_ENTITY_NAME
            Dim bentityDescription As String = "Relation table for Gallanex Add-ons"

            Dim bCustomEntityDescriptor As CustomEntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, bentityName)
            Dim bCustomSubEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing
            ' An existing table returns True without touching its schema, so this can be called on
            ' every start.
            If GetCustomEntityDescriptor(HostFramework, bentityName) IsNot Nothing Then Return True

            ' The current cursor is saved so that it can be restored once NewSubEntity returns,
            ' with the wait cursor shown while the table is built.
            Dim bcursor As Cursor = Cursor.Current
            Cursor.Current = Cursors.WaitCursor

            '///////////////////////////////////////////////////////////////////////////////////////////////
            Dim ds As DataSet = DataSchema.CreateDataSetforSchema

            'populate the schema : fields
            bCustomEntityDescriptor = NewSubEntity(HostFramework, bentityName, bentityNickname, ParentEntity.Contacts, True, bentityDescription, ds.Tables.Item("Schema"))

            ' This restore is on the normal path only; an exception jumps to the Catch without
            ' running it.
            Cursor.Current = bcursor

            ' The descriptor that NewSubEntity returns is not checked, so reaching this line gives
            ' True.
            Return True
        Catch ex As Exception
            ' After an exception the function falls through and returns the Boolean default,
            ' False.
            LogError.Write(ex, "addRelationTable")
        End Try
    End Function

    ''' <summary>
    ''' Creates the one-to-one extended activity table when it is missing. Unlike the relation and
    ''' opportunity tables, its field list comes from a stored template read through
    ''' DataSchema.PopulateDataSetfromTemplate, and its parent entities depend on the host version.
    ''' Results follow addRelationTable: True when the table exists or was created, False after a
    ''' logged exception.
    ''' </summary>
    Public Shared Function addExtendedActivityTable(ByVal HostFramework As ActFramework) As Boolean
        Try
            ' This name is also the parent name written on each extended record and the child name
            ' written on that record's relation row, so all three must agree for
            ' getActivityExtenedEntity to find anything.
            Dim bentityName As String = ACTData.GALLANEX_EXTENDED_ACTIVITY
            Dim bentityNickname As String = ACTData.GALLANEX_EXTENDED_ACTIVITY
            Dim bentityDescription As String = "Extended one-to-one table for activites"

            Dim bCustomEntityDescriptor As CustomEntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, bentityName)
            Dim bCustomSubEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing
            ' The table is checked before the template is read, so repeat calls return True at
            ' once.
            If GetCustomEntityDescriptor(HostFramework, bentityName) IsNot Nothing Then Return True

            Dim bcursor As Cursor = Cursor.Current
            Cursor.Current = Cursors.WaitCursor

            '///////////////////////////////////////////////////////////////////////////////////////////////
            Dim ds As DataSet = DataSchema.CreateDataSetforSchema

            'populate the schema : fields
            ds = DataSchema.PopulateDataSetfromTemplate(HostFramework, "Gallanex Extened Activities fields", "ACTIVITY ")

            ' Nothing for an enum is 0, meaning no parent flags until one branch sets them.
            Dim intVersion As ParentEntity = Nothing
            If Assembly.GetEntryAssembly.GetName.Version > New System.Version(12, 0, 0, 0) Then
                intVersion = ParentEntity.Contacts Or ParentEntity.Companies Or ParentEntity.Groups Or ParentEntity.Opportunities
            Else
                intVersion = ParentEntity.Contacts Or ParentEntity.Companies Or ParentEntity.Groups
            End If

            ' The template data set must hold a table named Schema. DataTableCollection.Item
            ' returns Nothing for a missing name, and that Nothing would be passed on as the field
            ' list.
            bCustomEntityDescriptor = NewSubEntity(HostFramework, bentityName, bentityNickname, intVersion, True, bentityDescription, ds.Tables.Item("Schema"))

            Cursor.Current = bcursor

            Return True

        Catch ex As Exception
            ' Template, version and creation errors all end here and give False.
            ' ExtendedCustomTablesInstalled then returns False too, and the relation table it
            ' created just before is kept.
            LogError.Write(ex, "addExtendedActivityTable")
        End Try
    End Function

    ''' <summary>
    ''' Creates the extended opportunity table under Contacts, Companies and Groups when it is
    ''' missing, with the schema from DataSchema.CreateDataSetforSchema and no template.
    ''' ExtendedCustomTablesInstalled below creates only the relation and activity tables, so this
    ''' table is made only when something calls this function directly.
    ''' </summary>
    Public Shared Function addExtendedOpportunityTable(ByVal HostFramework As ActFramework) As Boolean
        Try
            Dim bentityName As String = ACTData.GALLANEX_EXTENDED_OPPORTUNITY
            Dim bentityNickname As String = ACTData.GALLANEX_EXTENDED_OPPORTUNITY
            Dim bentityDescription As String = "Extended one-to-one table for opportunities"

            Dim bCustomEntityDescriptor As CustomEntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, bentityName)
            Dim bCustomSubEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing
            ' If the table exists, the function returns True before the cursor is changed.
            If GetCustomEntityDescriptor(HostFramework, bentityName) IsNot Nothing Then Return True

            Dim bcursor As Cursor = Cursor.Current
            Cursor.Current = Cursors.WaitCursor

            '///////////////////////////////////////////////////////////////////////////////////////////////
            Dim ds As DataSet = DataSchema.CreateDataSetforSchema

            ' Unlike the activity table, the parents here are fixed to Contacts, Companies and
            ' Groups whatever the host version.
            bCustomEntityDescriptor = NewSubEntity(HostFramework, bentityName, bentityNickname, ParentEntity.Contacts Or ParentEntity.Companies Or ParentEntity.Groups, True, bentityDescription, ds.Tables.Item("Schema"))

            Cursor.Current = bcursor

            Return True

        Catch ex As Exception
            LogError.Write(ex, "addExtendedOpportunityTable")
        End Try
    End Function

    ''' <summary>
    ''' Finds the relation row that links a parent to a child by reading it through the SQL helper's
    ''' GetRelationEntityDataRow. With AddIfNotFound set, it creates the row when the read misses
    ''' and then reads it back. EntityDataMode and all four IDs and names are passed to the helper
    ''' unchanged, and on creation the same values go to CreateRelationRow. Exceptions are rethrown
    ''' to the caller.
    ''' </summary>
    Public Shared Function GetRelationRow(ByVal HostFramework As ActFramework _
                                            , ByVal EntityDataMode As GallanexEnumorators.EntityDataMode _
                                            , ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) _
                                            , ByVal ParentEntityID As System.Guid _
                                            , ByVal ParentEntityName As String _
                                            , ByVal ChildEntityID As System.Guid _
                                            , ByVal ChildEntityName As String _
                                            , ByVal AddIfNotFound As Boolean) As DataRow
        Try
            ' With no entity manager nothing is looked up or created, and the result is Nothing.
            If EntityManager IsNot Nothing Then
                Dim drowRelation As DataRow
                Dim strTableDataSource As String = String.Empty
                If ChildEntityID.ToString = "00000000-0000-0000-0000-000000000000" Then
                    ChildEntityID = New System.Guid
                End If
                drowRelation = Gallanex.Common.Data.SQL.GetRelationEntityDataRow(HostFramework, EntityDataMode, EntityManager, ParentEntityID, ParentEntityName, ChildEntityID, ChildEntityName, Nothing)
                ' A row is created only when the flag is set and the first read returned Nothing,
                ' so a link that the first read finds is not written again.
                If AddIfNotFound And (drowRelation Is Nothing) Then
                    CreateRelationRow(HostFramework, EntityManager, ParentEntityID, ParentEntityName, ChildEntityID, ChildEntityName)
                    ' The row is read again after creating it, so the caller always gets a DataRow
                    ' from the same query as an existing link. The result is Nothing if the new
                    ' record does not match the lookup.
                    drowRelation = Gallanex.Common.Data.SQL.GetRelationEntityDataRow(HostFramework, EntityDataMode, EntityManager, ParentEntityID, ParentEntityName, ChildEntityID, ChildEntityName, Nothing)
                End If
                ' The result is a DataRow from the helper's query, not the entity object. Callers
                ' read columns such as ParentEntityID and ChildEntityID by name and parse the text
                ' back into Guids.
                Return drowRelation
            End If
        Catch ex As Exception
            Throw ex
        End Try
        ' This line is reached only when EntityManager is Nothing; every other path returns inside
        ' the If or rethrows.
        Return Nothing
    End Function

    ''' <summary>
    ''' Adds one relation record through CustomSubEntity.SubEntityItemAdd, fills its four link
    ''' fields by alias on the given manager, and saves it with Update. It does not check whether
    ''' the link already exists; in this class only GetRelationRow calls it, and only after a lookup
    ''' has missed. The new entity is returned, and exceptions are rethrown.
    ''' </summary>
    Public Shared Function CreateRelationRow(ByVal HostFramework As ActFramework _
                            , ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) _
                            , ByVal ParentEntityID As System.Guid _
                            , ByVal strParentEntityName As String _
                            , ByVal ChildEntityID As System.Guid _
                            , ByVal ChildEntityName As String) As CustomSubEntityGallanex
        Try
            ' The new relation record is owned by the current user's own contact record.
            Dim SubEntityRelationGallanex As CustomSubEntityGallanex = CustomSubEntity.SubEntityItemAdd(HostFramework, ACTData.GALLANEX_RELATION_ENTITY_NAME, HostFramework.Contacts.GetContactAsContactList(Contacts.GetMyRecord(HostFramework)), Nothing, Nothing)

            ' All four IDs and names are stored as strings. Lookups such as DeleteRelationRow
            ' filter on ActivityId.ToString, so the formats must stay the same. An alias missing
            ' from the entity makes CType yield Nothing, and the SetValue call then throws.
            CType(CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", EntityManager), Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(SubEntityRelationGallanex, ParentEntityID.ToString)
            ' strParentEntityName.ToString and ChildEntityName.ToString throw on Nothing, so both
            ' names must be set before a link can be created.
            CType(CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", EntityManager), Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(SubEntityRelationGallanex, strParentEntityName.ToString)
            ' The child ID is written in the same Guid text form as the parent ID, and
            ' getActivityExtenedEntity later parses it back with New System.Guid.
            CType(CustomSubEntity.GetFieldDescriptorByAlias("ChildEntityID", EntityManager), Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(SubEntityRelationGallanex, ChildEntityID.ToString)
            CType(CustomSubEntity.GetFieldDescriptorByAlias("ChildEntityName", EntityManager), Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(SubEntityRelationGallanex, ChildEntityName.ToString)
            ' This single Update stores the four link fields; an exception in any SetValue above
            ' reaches the caller before it runs.
            SubEntityRelationGallanex.Update()

            Return SubEntityRelationGallanex
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Removes the link whose ChildEntityID is this activity's ID. Project links store the activity
    ''' as child, while extended-record links store it as parent. So this removes a project link and
    ''' leaves the extended record and its link in place. It returns True when a row was deleted and
    ''' False when none matched, and errors are rethrown.
    ''' </summary>
    Public Shared Function DeleteRelationRow(ByVal HostFramework As ActFramework, ByVal EntityDataMode As GallanexEnumorators.EntityDataMode, ByVal Activity As Activity) As Boolean
        Try
            ' The relation manager is looked up by its constant name on each call rather than
            ' passed in, unlike GetRelationRow.
            Dim EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = GetEntityManager(HostFramework, ACTData.GALLANEX_RELATION_ENTITY_NAME)
            ' There is one criterion, on ChildEntityID alone, so any link whose child ID is this
            ' activity's ID qualifies, whatever its ChildEntityName.
            Dim fltCriteria(0) As IFilterCriteria
            fltCriteria(0) = CustomSubEntity.FilterCriteria(EntityManager, "ChildEntityID", ComparisonFilterCriteria.Operation.Equals, CStr(Activity.ActivityId.ToString))

            ' Get the Custom Entity 
            Dim CustomEntityList As CustomEntityList(Of CustomSubEntityGallanex) = Nothing
            CustomEntityList = CustomSubEntity.GetEntityList(EntityManager, Nothing, fltCriteria)
            ' False means no relation row pointed to this activity.
            If CustomEntityList.Count = 0 Then Return False
            ' Only the first row whose child is this activity is deleted. Any other rows for the
            ' same child remain.
            EntityManager.DeleteCustomEntity(CustomEntityList.Item(0))
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Shared Function EditRelationRow() As DataRow

    End Function

    ''' <summary>
    ''' Recomputes roll-up fields on one project record from an activity list supplied by the
    ''' caller. Two preference strings, keyed by the project entity's name, choose what to write.
    ''' The Custom list names extended fields that are summed across the activities. The Default
    ''' list names fixed totals: counts, durations, billable figures, percentages and a next date.
    ''' Values are staged with SetValue and saved by one Update. EntityManagerExtended and
    ''' EntityManagerRelation are used only to read each activity's extended record.
    ''' </summary>
    Public Shared Function UpdateActivitiesProjectTotals(ByVal HostFramework As ActFramework, ByVal EntityDataMode As GallanexEnumorators.EntityDataMode _
                                            , ByVal ActivityList As ActivityList _
                                            , ByVal ProjectSubEntityGallanex As CustomSubEntityGallanex _
                                            , ByVal EntityManagerProject As CustomSubEntityManager(Of CustomSubEntityGallanex) _
                                            , ByVal EntityManagerExtended As CustomSubEntityManager(Of CustomSubEntityGallanex) _
                                            , ByVal EntityManagerRelation As CustomSubEntityManager(Of CustomSubEntityGallanex) _
                                            , ByVal CalcIncrements As Gallanex.Common.Classes.CustomControls.AttachedToActivity.CalcIncrements _
                                            , ByVal Preferences As Preferences_Impact) As Boolean
        Try

            ' This starts True and is cleared only when a fixed total in the Default list has no
            ' alias on the project entity.
            Dim fHasAllFields As Boolean = True

            ' A Nothing list returns False. An empty list returns True and writes nothing, so
            ' existing project totals stay as they were.
            If ActivityList Is Nothing Then Return False
            If (ActivityList.Count = 0) Then Return True

            ' When ProjectSubEntityGallanex is Nothing, control skips to the end of the function
            ' and the result is False.
            If ProjectSubEntityGallanex IsNot Nothing Then

                ' This holds the earliest StartTime among activities that are not cleared. It
                ' stays at DateTime.MinValue when every activity in the list is cleared.
                Dim strDatetime As DateTime
                ' The keys end in the project entity's name. For an entity named Projects the key
                ' is "SubEntity.ActivityFields.ToCalculateUp.Default.Projects". Each project table
                ' therefore keeps its own field lists.
                Dim strCalculateFieldsDefault As String = Preferences.GetValue("SubEntity.ActivityFields.ToCalculateUp.Default." & EntityManagerProject.ManagedEntity.Name)
                ' With VB's = operator a Nothing string equals String.Empty, so a preference that
                ' returns Nothing passes the empty test below just as an empty one does.
                Dim strCalculateFieldsCustom As String = Preferences.GetValue("SubEntity.ActivityFields.ToCalculateUp.Custom." & EntityManagerProject.ManagedEntity.Name)
                ' This exits only when both lists are empty or both are a lone ';'. One empty list
                ' with the other ';' still runs the whole calculation. On this exit no project
                ' field is written and Update is not called.
                If (strCalculateFieldsDefault = String.Empty And strCalculateFieldsCustom = String.Empty) Or _
                   (strCalculateFieldsDefault = ";" And strCalculateFieldsCustom = ";") Then
                    Return True
                End If

                Dim ObjectNamed() As ObjectNamed
                ' A VB array declared with size n has n+1 slots. Entries whose field is missing on
                ' either entity are not stored. Unused slots stay Nothing, which is why both loops
                ' below test Obj for Nothing. Example: "Cost;Hours;" splits into three pieces, the
                ' last one empty, giving four slots.
                ObjectNamed = New ObjectNamed(strCalculateFieldsCustom.Split(";").Length) {}
                ' This is the next free slot in ObjectNamed. It advances only for a field found on
                ' both entities, so matched names sit at the front in the order the preference
                ' lists them.
                Dim itemObjectNamed As Integer = 0

                For Each strField As String In strCalculateFieldsCustom.Split(";")
                    ' Custom names are resolved with GetFieldDescriptorByANYString on both
                    ' managers, whereas the fixed totals further down use
                    ' GetFieldDescriptorByAlias.
                    Dim fdProjectExtendedField As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(strField, EntityManagerProject)
                    Dim fdActivityExtendedField As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(strField, EntityManagerExtended)
                    ' A field is summed only when the same name resolves on both the project
                    ' entity and the extended activity entity. Names found on only one side are
                    ' dropped without affecting fHasAllFields.
                    If fdProjectExtendedField Is Nothing Or fdActivityExtendedField Is Nothing Then
                        'this activity does not have this field
                    Else
                        ' Each summed field starts at 0 and keeps its name from the preference
                        ' string; the name is resolved again on the project when the sum is
                        ' written.
                        ObjectNamed(itemObjectNamed) = New ObjectNamed(0, strField)
                        itemObjectNamed += 1
                    End If
                Next

                ' In this method the Open-named variables collect cleared activities and the
                ' Closed-named variables collect the others. The field writes below pair them the
                ' other way round, so the Closed project fields receive cleared figures and the
                ' Open fields the rest. xxxUpdateActivitiesProjectTotals reaches the same result
                ' with variables that match their names.
                Dim intActivityClosedCount As Integer = 0           'actvity open
                Dim intActivityOpenCount As Integer = 0             'activity closed
                Dim decActivityDurationClosedTotal As Decimal = 0
                Dim decActivityDurationOpenTotal As Decimal = 0
                ' The billable totals are Decimal despite their prefix, so fractional increments
                ' add up exactly. They are rounded only when CInt writes them; for example 1.5
                ' plus 1.0 is 2.5, which CInt writes as 2.
                Dim intActivityBillableDurationClosedTotal As Decimal = 0
                Dim intActivityBillableDurationOpenTotal As Decimal = 0
                Dim intActivityBillableCountClosedTotal As Integer = 0
                Dim intActivityBillableCountOpenTotal As Integer = 0

                ' Each activity costs one extended-record lookup for the billable increment plus
                ' one per summed field, because getActivityExtendedValue finds the record again on
                ' every call.
                For Each Activity As Activity In ActivityList
                    Dim intActivityBillableIncrement As Decimal = 0.0
                    ' A stored value that CDec cannot convert throws, and the exception is
                    ' rethrown to the caller before any project field is saved.
                    intActivityBillableIncrement = CDec(getActivityExtendedValue(HostFramework, EntityDataMode, "Activity Billable Increment", Activity, EntityManagerExtended, EntityManagerRelation))

                    For Each Obj As ObjectNamed In ObjectNamed

                        If Obj IsNot Nothing Then
                            ' Values are added in list order using the + of Obj.Value with the
                            ' returned object, and each sum is written once, after the loop.
                            Obj.Value += getActivityExtendedValue(HostFramework, EntityDataMode, Obj.Name, Activity, EntityManagerExtended, EntityManagerRelation)
                        End If

                    Next

                    ' Only the four CalcIncrements cases add duration. With any other value the
                    ' duration totals stay 0, while the counts and billable totals still grow.
                    If Activity.IsCleared Then
                        intActivityOpenCount += 1
                        Select Case CalcIncrements
                            Case Classes.CustomControls.AttachedToActivity.CalcIncrements.Minutes
                                ' The first division turns 100-nanosecond ticks into seconds.
                                ' Example: a 90-minute activity is 54,000,000,000 ticks, which
                                ' gives 90 in Minutes, 1.5 in Hours, 0.1875 in WorkDay (8 hours)
                                ' and 0.0625 in Days (24 hours).
                                decActivityDurationOpenTotal += Activity.DurationValue / 10000000 / 60
                            Case Classes.CustomControls.AttachedToActivity.CalcIncrements.Hours
                                decActivityDurationOpenTotal += Activity.DurationValue / 10000000 / 60 / 60
                            Case Classes.CustomControls.AttachedToActivity.CalcIncrements.WorkDay
                                decActivityDurationOpenTotal += Activity.DurationValue / 10000000 / 60 / 60 / 8
                            Case Classes.CustomControls.AttachedToActivity.CalcIncrements.Days
                                decActivityDurationOpenTotal += Activity.DurationValue / 10000000 / 60 / 60 / 24
                        End Select
                        ' The billable increment is added as stored, without the unit conversion
                        ' that the duration gets.
                        intActivityBillableDurationOpenTotal = intActivityBillableDurationOpenTotal + intActivityBillableIncrement
                        ' This grows for every cleared activity, billable or not, so it always
                        ' ends equal to intActivityOpenCount, and the Billable Count fields get
                        ' the same numbers as the Count fields.
                        intActivityBillableCountOpenTotal += 1
                    Else
                        ' Activities that are not cleared come here, and only this branch feeds
                        ' the next-date search.
                        intActivityClosedCount += 1

                        Select Case CalcIncrements
                            Case Classes.CustomControls.AttachedToActivity.CalcIncrements.Minutes
                                decActivityDurationClosedTotal += Activity.DurationValue / 10000000 / 60
                            Case Classes.CustomControls.AttachedToActivity.CalcIncrements.Hours
                                decActivityDurationClosedTotal += Activity.DurationValue / 10000000 / 60 / 60
                            Case Classes.CustomControls.AttachedToActivity.CalcIncrements.WorkDay
                                decActivityDurationClosedTotal += Activity.DurationValue / 10000000 / 60 / 60 / 8
                            Case Classes.CustomControls.AttachedToActivity.CalcIncrements.Days
                                decActivityDurationClosedTotal += Activity.DurationValue / 10000000 / 60 / 60 / 24
                        End Select

                        ' An unset DateTime equals Nothing, which is DateTime.MinValue. The first
                        ' activity in this branch seeds the value, and later ones keep the
                        ' earliest StartTime.
                        If strDatetime = Nothing Then strDatetime = Activity.StartTime
                        If Activity.StartTime < strDatetime Then strDatetime = Activity.StartTime

                        ' Increments of activities that are not cleared go to the Closed-named
                        ' total, which the Billable Duration Open field receives below.
                        intActivityBillableDurationClosedTotal = intActivityBillableDurationClosedTotal + intActivityBillableIncrement
                        intActivityBillableCountClosedTotal += 1
                    End If
                Next

                ' Summed fields are written only after every activity has been read, each looked
                ' up again by name on the project manager.
                For Each Obj As ObjectNamed In ObjectNamed

                    If Obj IsNot Nothing Then
                        Dim fdProjectExtendedFieldX As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(Obj.Name, EntityManagerProject)

                        If fdProjectExtendedFieldX IsNot Nothing Then

                            ' Only CURRENCY, DECIMAL and INTEGER fields are written. A summed
                            ' field of any other type is left unchanged, and fHasAllFields is not
                            ' cleared.
                            Select Case fdProjectExtendedFieldX.ACTFieldType
                                Case Database.FieldDataType.CURRENCY
                                    ' CURRENCY and DECIMAL targets get the sum as a Decimal with
                                    ' no rounding.
                                    fdProjectExtendedFieldX.SetValue(ProjectSubEntityGallanex, CDec(Obj.Value))
                                Case Database.FieldDataType.DECIMAL
                                    fdProjectExtendedFieldX.SetValue(ProjectSubEntityGallanex, CDec(Obj.Value))
                                Case Database.FieldDataType.INTEGER
                                    ' CInt rounds half to even, so a sum of 2.5 is written as 2
                                    ' and 3.5 as 4.
                                    fdProjectExtendedFieldX.SetValue(ProjectSubEntityGallanex, CInt(Obj.Value))
                            End Select
                        End If
                    End If
                Next

                ' The match needs the trailing ';', so every name in the preference, including the
                ' last one, must end with ';'. "Activities Count;" is not found inside "Activities
                ' Count Open;" because a space follows "Count" there.
                If strCalculateFieldsDefault.Contains("Activities Count;") Then
                    ' Each fixed total looks up the exact alias named in its test, so the project
                    ' entity needs a field with that alias. A missing one clears fHasAllFields,
                    ' but the remaining totals are still written.
                    Dim fdProjectExtendedAExtendedField As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("Activities Count", EntityManagerProject)
                    If Not fdProjectExtendedAExtendedField Is Nothing Then
                        ' Every activity increments exactly one of the two counters, so this sum
                        ' equals ActivityList.Count.
                        fdProjectExtendedAExtendedField.SetValue(ProjectSubEntityGallanex, CInt(intActivityClosedCount + intActivityOpenCount))
                    Else
                        fHasAllFields = False
                    End If
                End If

                If strCalculateFieldsDefault.Contains("Activities Count Open;") Then
                    Dim fdProjectExtendedAExtendedField As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("Activities Count Open", EntityManagerProject)
                    If Not fdProjectExtendedAExtendedField Is Nothing Then
                        ' The Open field receives the count of activities that are not cleared,
                        ' held in the Closed-named variable.
                        fdProjectExtendedAExtendedField.SetValue(ProjectSubEntityGallanex, CInt(intActivityClosedCount))
                    Else
                        fHasAllFields = False
                    End If
                End If

                If strCalculateFieldsDefault.Contains("Activities Count Closed;") Then
                    Dim fdProjectExtendedAExtendedField As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("Activities Count Closed", EntityManagerProject)
                    If Not fdProjectExtendedAExtendedField Is Nothing Then
                        ' The Closed field receives the cleared count, held in the Open-named
                        ' variable.
                        fdProjectExtendedAExtendedField.SetValue(ProjectSubEntityGallanex, CInt(intActivityOpenCount))
                    Else
                        fHasAllFields = False
                    End If
                End If

                If strCalculateFieldsDefault.Contains("Activities Count Percentage;") Then
                    Dim fdProjectExtendedAExtendedField As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("Activities Count Percentage", EntityManagerProject)
                    If Not fdProjectExtendedAExtendedField Is Nothing Then
                        ' The value is the cleared share of all activities, from 0 to 1. If no
                        ' activity is uncleared, the ElseIf writes 1. If none is cleared, the Else
                        ' writes 0. An empty list never gets here because of the early return.
                        If (intActivityClosedCount <> 0) And (intActivityOpenCount <> 0) Then
                            ' Example: 3 and 1 give 3 / 4 = 0.75. CDbl forces floating division
                            ' before the value is converted to Decimal.
                            fdProjectExtendedAExtendedField.SetValue(ProjectSubEntityGallanex, CDec(intActivityOpenCount / CDbl(intActivityClosedCount + intActivityOpenCount)))
                        ElseIf intActivityOpenCount = intActivityClosedCount + intActivityOpenCount Then
                            fdProjectExtendedAExtendedField.SetValue(ProjectSubEntityGallanex, CDec(1))
                        Else
                            fdProjectExtendedAExtendedField.SetValue(ProjectSubEntityGallanex, CDec(0))
                        End If
                    Else
                        fHasAllFields = False
                    End If
                End If

                If strCalculateFieldsDefault.Contains("Activities Next Date;") Then
                    Dim fdProjectExtendedAExtendedField As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("Activities Next Date", EntityManagerProject)
                    If Not fdProjectExtendedAExtendedField Is Nothing Then
                        ' MinValue here means no activity reached the branch that sets the date.
                        ' The field is then cleared with DBNull instead of being given a
                        ' placeholder date.
                        If strDatetime = Nothing Then
                            fdProjectExtendedAExtendedField.SetValue(ProjectSubEntityGallanex, System.DBNull.Value)
                        Else
                            ' The earliest StartTime among uncleared activities is written as it
                            ' is, whether it lies in the past or the future.
                            fdProjectExtendedAExtendedField.SetValue(ProjectSubEntityGallanex, CDate(strDatetime))
                        End If
                    Else
                        fHasAllFields = False
                    End If
                End If

                If strCalculateFieldsDefault.Contains("Activities Duration;") Then
                    Dim fdProjectExtendedAExtendedField As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("Activities Duration", EntityManagerProject)
                    If Not fdProjectExtendedAExtendedField Is Nothing Then
                        ' Durations go only into DECIMAL or INTEGER fields. A field of another
                        ' type is skipped without a message and still counts as found.
                        Select Case fdProjectExtendedAExtendedField.ACTFieldType
                            Case Database.FieldDataType.DECIMAL
                                fdProjectExtendedAExtendedField.SetValue(ProjectSubEntityGallanex, CDec(decActivityDurationClosedTotal + decActivityDurationOpenTotal))
                            Case Database.FieldDataType.INTEGER
                                ' CInt rounds each half on its own, using banker's rounding.
                                ' Example: two halves of 0.5 hours each give 0 + 0 = 0 for an
                                ' INTEGER field, while a DECIMAL field gets 1.
                                fdProjectExtendedAExtendedField.SetValue(ProjectSubEntityGallanex, CInt(decActivityDurationClosedTotal) + CInt(decActivityDurationOpenTotal))
                        End Select
                    Else
                        fHasAllFields = False
                    End If
                End If

                If strCalculateFieldsDefault.Contains("Activities Duration Open;") Then
                    Dim fdProjectExtendedAExtendedField As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("Activities Duration Open", EntityManagerProject)
                    If Not fdProjectExtendedAExtendedField Is Nothing Then
                        Select Case fdProjectExtendedAExtendedField.ACTFieldType
                            Case Database.FieldDataType.DECIMAL
                                ' The Open duration is the total of uncleared activities, which
                                ' the Closed-named variable holds.
                                fdProjectExtendedAExtendedField.SetValue(ProjectSubEntityGallanex, CDec(decActivityDurationClosedTotal))
                            Case Database.FieldDataType.INTEGER
                                ' CInt rounds half to even here too: 2.5 hours becomes 2 and 3.5
                                ' becomes 4.
                                fdProjectExtendedAExtendedField.SetValue(ProjectSubEntityGallanex, CInt(decActivityDurationClosedTotal))
                        End Select

                    Else
                        fHasAllFields = False
                    End If
                End If

                If strCalculateFieldsDefault.Contains("Activities Duration Closed;") Then
                    Dim fdProjectExtendedAExtendedField As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("Activities Duration Closed", EntityManagerProject)
                    If Not fdProjectExtendedAExtendedField Is Nothing Then
                        Select Case fdProjectExtendedAExtendedField.ACTFieldType
                            Case Database.FieldDataType.DECIMAL
                                ' The Closed duration is the cleared total, held in the Open-named
                                ' variable.
                                fdProjectExtendedAExtendedField.SetValue(ProjectSubEntityGallanex, CDec(decActivityDurationOpenTotal))
                            Case Database.FieldDataType.INTEGER
                                fdProjectExtendedAExtendedField.SetValue(ProjectSubEntityGallanex, CInt(decActivityDurationOpenTotal))
                        End Select

                    Else
                        fHasAllFields = False
                    End If
                End If

                If strCalculateFieldsDefault.Contains("Activities Duration Percentage;") Then
                    Dim fdProjectExtendedAExtendedField As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("Activities Duration Percentage", EntityManagerProject)
                    If Not fdProjectExtendedAExtendedField Is Nothing Then
                        ' When both duration totals are 0, as with all zero-length activities, the
                        ' ElseIf holds and 1 is written.
                        If (decActivityDurationClosedTotal <> 0) And (decActivityDurationOpenTotal <> 0) Then
                            ' This is the cleared share of total duration. Example: 90 minutes
                            ' cleared and 30 uncleared write 0.75 whatever unit CalcIncrements
                            ' chose, because the unit cancels out in the division.
                            fdProjectExtendedAExtendedField.SetValue(ProjectSubEntityGallanex, CDec(decActivityDurationOpenTotal / (decActivityDurationClosedTotal + decActivityDurationOpenTotal)))
                        ElseIf decActivityDurationOpenTotal = decActivityDurationClosedTotal + decActivityDurationOpenTotal Then
                            fdProjectExtendedAExtendedField.SetValue(ProjectSubEntityGallanex, CDec(1))
                        Else
                            fdProjectExtendedAExtendedField.SetValue(ProjectSubEntityGallanex, CDec(0))
                        End If
                    Else
                        fHasAllFields = False
                    End If
                End If

                If strCalculateFieldsDefault.Contains("Activities Billable Duration;") Then
                    Dim fdProjectExtendedAExtendedField As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("Activities Billable Duration", EntityManagerProject)
                    If Not fdProjectExtendedAExtendedField Is Nothing Then
                        ' The billable totals are written with CInt whatever the field type, so a
                        ' sum of 3.5 is stored as 4 and 2.5 as 2.
                        fdProjectExtendedAExtendedField.SetValue(ProjectSubEntityGallanex, CInt(intActivityBillableDurationClosedTotal + intActivityBillableDurationOpenTotal))
                    Else
                        fHasAllFields = False
                    End If
                End If

                If strCalculateFieldsDefault.Contains("Activities Billable Duration Open;") Then
                    Dim fdProjectExtendedAExtendedField As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("Activities Billable Duration Open", EntityManagerProject)
                    If Not fdProjectExtendedAExtendedField Is Nothing Then
                        ' The Open billable total is the sum for uncleared activities, kept in the
                        ' Closed-named variable.
                        fdProjectExtendedAExtendedField.SetValue(ProjectSubEntityGallanex, CInt(intActivityBillableDurationClosedTotal))
                    Else
                        fHasAllFields = False
                    End If
                End If

                If strCalculateFieldsDefault.Contains("Activities Billable Duration Closed;") Then
                    Dim fdProjectExtendedAExtendedField As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("Activities Billable Duration Closed", EntityManagerProject)
                    If Not fdProjectExtendedAExtendedField Is Nothing Then
                        ' The Closed billable total is the sum for cleared activities, kept in the
                        ' Open-named variable.
                        fdProjectExtendedAExtendedField.SetValue(ProjectSubEntityGallanex, CInt(intActivityBillableDurationOpenTotal))
                    Else
                        fHasAllFields = False
                    End If
                End If

                If strCalculateFieldsDefault.Contains("Activities Billable Duration Percentage;") Then
                    Dim fdProjectExtendedAExtendedField As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("Activities Billable Duration Percentage", EntityManagerProject)
                    If Not fdProjectExtendedAExtendedField Is Nothing Then
                        If (intActivityBillableDurationClosedTotal <> 0) And (intActivityBillableDurationOpenTotal <> 0) Then
                            ' This is the cleared share of billable increments. When no activity
                            ' has any increment, both totals are 0 and the ElseIf writes 1.
                            fdProjectExtendedAExtendedField.SetValue(ProjectSubEntityGallanex, CDec(intActivityBillableDurationOpenTotal / CDbl(intActivityBillableDurationClosedTotal + intActivityBillableDurationOpenTotal)))
                        ElseIf intActivityBillableDurationOpenTotal = intActivityBillableDurationClosedTotal + intActivityBillableDurationOpenTotal Then
                            fdProjectExtendedAExtendedField.SetValue(ProjectSubEntityGallanex, CDec(1))
                        Else
                            fdProjectExtendedAExtendedField.SetValue(ProjectSubEntityGallanex, CDec(0))
                        End If
                    Else
                        fHasAllFields = False
                    End If
                End If


                If strCalculateFieldsDefault.Contains("Activities Billable Count;") Then
                    Dim fdProjectExtendedAExtendedField As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("Activities Billable Count", EntityManagerProject)
                    If Not fdProjectExtendedAExtendedField Is Nothing Then
                        ' The billable counters grow with every activity, so this equals the
                        ' Activities Count value.
                        fdProjectExtendedAExtendedField.SetValue(ProjectSubEntityGallanex, CInt(intActivityBillableCountClosedTotal + intActivityBillableCountOpenTotal))
                    Else
                        fHasAllFields = False
                    End If
                End If

                If strCalculateFieldsDefault.Contains("Activities Billable Count Open;") Then
                    Dim fdProjectExtendedAExtendedField As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("Activities Billable Count Open", EntityManagerProject)
                    If Not fdProjectExtendedAExtendedField Is Nothing Then
                        fdProjectExtendedAExtendedField.SetValue(ProjectSubEntityGallanex, CInt(intActivityBillableCountClosedTotal))
                    Else
                        fHasAllFields = False
                    End If
                End If

                If strCalculateFieldsDefault.Contains("Activities Billable Count Closed;") Then
                    Dim fdProjectExtendedAExtendedField As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("Activities Billable Count Closed", EntityManagerProject)
                    If Not fdProjectExtendedAExtendedField Is Nothing Then
                        fdProjectExtendedAExtendedField.SetValue(ProjectSubEntityGallanex, CInt(intActivityBillableCountOpenTotal))
                    Else
                        fHasAllFields = False
                    End If
                End If

                If strCalculateFieldsDefault.Contains("Activities Billable Count Percentage;") Then
                    Dim fdProjectExtendedAExtendedField As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("Activities Billable Count Percentage", EntityManagerProject)
                    If Not fdProjectExtendedAExtendedField Is Nothing Then
                        If (intActivityBillableCountClosedTotal <> 0) And (intActivityBillableCountOpenTotal <> 0) Then
                            ' Because the billable counts match the activity counts, this writes
                            ' the same value as Activities Count Percentage.
                            fdProjectExtendedAExtendedField.SetValue(ProjectSubEntityGallanex, CDec(intActivityBillableCountOpenTotal / CDbl(intActivityBillableCountClosedTotal + intActivityBillableCountOpenTotal)))
                        ElseIf intActivityBillableCountOpenTotal = intActivityBillableCountClosedTotal + intActivityBillableCountOpenTotal Then
                            fdProjectExtendedAExtendedField.SetValue(ProjectSubEntityGallanex, CDec(1))
                        Else
                            fdProjectExtendedAExtendedField.SetValue(ProjectSubEntityGallanex, CDec(0))
                        End If
                    Else
                        fHasAllFields = False
                    End If
                End If

                ' All SetValue calls only stage values, and this single Update saves them. An
                ' exception before this point leaves the project record unsaved.
                ProjectSubEntityGallanex.Update()

                ' This is False when any requested default field has no matching alias on the
                ' project entity. The fields that were found are still saved.
                Return fHasAllFields
            End If
        Catch ex As Exception
            Throw ex
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Recomputes totals for the project that one activity is linked to. It finds the project
    ''' through the activity's relation rows, loads every activity linked to that project with
    ''' getActivityList, and then does the same summing and field writes as the list-based overload.
    ''' It returns False when the extended tables are missing, when the activity has no link, or
    ''' when the project record cannot be found; the early exit on empty preference strings returns
    ''' True.
    ''' </summary>
    Public Shared Function xxxUpdateActivitiesProjectTotals(ByVal HostFramework As ActFramework, ByVal EntityDataMode As GallanexEnumorators.EntityDataMode, ByVal Activity As Activity, ByVal ProjectSubEntityGallanex As CustomSubEntityGallanex, ByVal cEntityManagerExtended As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal cEntityManagerRelation As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal CalcIncrements As Gallanex.Common.Classes.CustomControls.AttachedToActivity.CalcIncrements, ByVal Preferences As Preferences_Impact) As Boolean
        Try

            ' When the tables are not installed, nothing is calculated and the function returns
            ' False.
            If Not (ExtendedCustomTablesInstalled(HostFramework)) Then
                ' nothing
            Else
                ' The relation manager is fetched here by name. The cEntityManagerRelation
                ' argument is only handed on to the extended-value reads.
                Dim EntityManagerRelation As CustomSubEntityManager(Of CustomSubEntityGallanex) = GetEntityManager(HostFramework, ACTData.GALLANEX_RELATION_ENTITY_NAME)
                Dim strTableDataSource As String = ACTData.GetTableName(ACTData.ACTTableName.TBL_ACTIVITY)
                ' The child name given is ACTData.GetTableName for the activity table, the same
                ' child name that setActivityAttachedToProject writes for project links.
                Dim dsRelations As DataSet = Gallanex.Common.Data.SQL.GetRelationEntityDataSet(HostFramework, EntityDataMode, EntityManagerRelation, Nothing, Nothing, Nothing, Activity.ActivityId, ACTData.GetTableName(ACTData.ACTTableName.TBL_ACTIVITY))

                ' An activity with no relation row returns False, and no project is touched.
                If dsRelations.Tables(0).Rows.Count = 0 Then
                    Return False
                End If

                Dim fHasAllFields As Boolean = True
                Dim EntityManagerProject As CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing
                ' The project's entity manager is found by the ParentEntityName stored in the
                ' first row, so the project table can be whichever entity that link names.
                EntityManagerProject = GetEntityManager(HostFramework, CType(dsRelations.Tables(0).Rows(0)("ParentEntityName"), String))

                ' The parameter is ByVal, so a record loaded here is used for this call only; the
                ' caller's variable still holds Nothing afterwards.
                If ProjectSubEntityGallanex Is Nothing Then
                    ' The record is loaded from the first row's ParentEntityID text, which must
                    ' parse as a Guid.
                    ProjectSubEntityGallanex = CustomSubEntity.GetCustomSubEntityByGuid(New System.Guid(dsRelations.Tables(0).Rows(0)("ParentEntityID").ToString), EntityManagerProject)
                End If


                ' When no project record is found, the method skips to its end and returns False
                ' even though a link exists.
                If ProjectSubEntityGallanex IsNot Nothing Then

                    Dim strDatetime As DateTime
                    ' In this method the variable names are reversed relative to the keys.
                    ' strCalculateFieldsCustom reads the ".Default." key and drives the fixed
                    ' totals below. strCalculateFieldsDefault reads the ".Custom." key and drives
                    ' the summed extended fields.
                    Dim strCalculateFieldsCustom As String = Preferences.GetValue("SubEntity.ActivityFields.ToCalculateUp.Default." & EntityManagerProject.ManagedEntity.Name)
                    Dim strCalculateFieldsDefault As String = Preferences.GetValue("SubEntity.ActivityFields.ToCalculateUp.Custom." & EntityManagerProject.ManagedEntity.Name)
                    If (strCalculateFieldsCustom = String.Empty And strCalculateFieldsDefault = String.Empty) Or _
                       (strCalculateFieldsCustom = ";" And strCalculateFieldsDefault = ";") Then
                        Return True
                    End If

                    ' Totals cover every activity linked to the project, not only the activity
                    ' passed in. If the activity has several relation rows, the first row decides
                    ' the project.
                    Dim ActivityList As ActivityList = getActivityList(HostFramework, EntityDataMode, Nothing, New System.Guid(dsRelations.Tables(0).Rows(0)("ParentEntityID").ToString), dsRelations.Tables(0).Rows(0)("ParentEntityName").ToString, Nothing)
                    Dim ObjectNamed() As ObjectNamed
                    ObjectNamed = New ObjectNamed(strCalculateFieldsDefault.Split(";").Length) {}
                    Dim itemObjectNamed As Integer = 0

                    For Each strField As String In strCalculateFieldsDefault.Split(";")
                        Dim fdProjectExtendedField As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(strField, EntityManagerProject)
                        Dim fdActivityExtendedField As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(strField, cEntityManagerExtended)
                        If fdProjectExtendedField Is Nothing Or fdActivityExtendedField Is Nothing Then
                            'this activity does not have this field
                        Else
                            ObjectNamed(itemObjectNamed) = New ObjectNamed(0, strField)
                            itemObjectNamed += 1
                        End If
                    Next

                    ' Here cleared activities go to the Closed-named counters and the others to
                    ' the Open-named ones, so each field below receives the variable with the
                    ' matching name.
                    Dim intActivityOpenCount As Integer = 0
                    Dim intActivityClosedCount As Integer = 0
                    Dim decActivityDurationOpenTotal As Decimal = 0
                    Dim decActivityDurationClosedTotal As Decimal = 0

                    Dim intActivityBillableDurationOpenTotal As Decimal = 0
                    Dim intActivityBillableDurationClosedTotal As Decimal = 0
                    Dim intActivityBillableCountOpenTotal As Integer = 0
                    Dim intActivityBillableCountClosedTotal As Integer = 0

                    For Each itemActivity As Activity In ActivityList
                        Dim intActivityBillableIncrement As Decimal = 0.0
                        ' CDec turns a Nothing result into 0. An activity without the "Activity
                        ' Billable Increment" field, or without an extended record, therefore adds
                        ' nothing.
                        intActivityBillableIncrement = CDec(getActivityExtendedValue(HostFramework, EntityDataMode, "Activity Billable Increment", itemActivity, cEntityManagerExtended, cEntityManagerRelation))

                        For Each Obj As ObjectNamed In ObjectNamed

                            If Obj IsNot Nothing Then
                                Obj.Value += getActivityExtendedValue(HostFramework, EntityDataMode, Obj.Name, itemActivity, cEntityManagerExtended, cEntityManagerRelation)
                            End If

                        Next

                        If itemActivity.IsCleared Then
                            intActivityClosedCount += 1
                            Select Case CalcIncrements
                                Case Classes.CustomControls.AttachedToActivity.CalcIncrements.Minutes
                                    decActivityDurationClosedTotal += itemActivity.DurationValue / 10000000 / 60
                                Case Classes.CustomControls.AttachedToActivity.CalcIncrements.Hours
                                    decActivityDurationClosedTotal += itemActivity.DurationValue / 10000000 / 60 / 60
                                Case Classes.CustomControls.AttachedToActivity.CalcIncrements.WorkDay
                                    decActivityDurationClosedTotal += itemActivity.DurationValue / 10000000 / 60 / 60 / 8
                                Case Classes.CustomControls.AttachedToActivity.CalcIncrements.Days
                                    decActivityDurationClosedTotal += itemActivity.DurationValue / 10000000 / 60 / 60 / 24
                            End Select
                            ' The running total is a Decimal, so fractional increments are kept.
                            intActivityBillableDurationClosedTotal = intActivityBillableDurationClosedTotal + intActivityBillableIncrement
                            intActivityBillableCountClosedTotal += 1
                        Else
                            intActivityOpenCount += 1

                            Select Case CalcIncrements
                                Case Classes.CustomControls.AttachedToActivity.CalcIncrements.Minutes
                                    decActivityDurationOpenTotal += itemActivity.DurationValue / 10000000 / 60
                                Case Classes.CustomControls.AttachedToActivity.CalcIncrements.Hours
                                    decActivityDurationOpenTotal += itemActivity.DurationValue / 10000000 / 60 / 60
                                Case Classes.CustomControls.AttachedToActivity.CalcIncrements.WorkDay
                                    decActivityDurationOpenTotal += itemActivity.DurationValue / 10000000 / 60 / 60 / 8
                                Case Classes.CustomControls.AttachedToActivity.CalcIncrements.Days
                                    decActivityDurationOpenTotal += itemActivity.DurationValue / 10000000 / 60 / 60 / 24
                            End Select

                            ' As in the list-based overload, only activities that are not cleared
                            ' feed the next date.
                            If strDatetime = Nothing Then strDatetime = itemActivity.StartTime
                            If itemActivity.StartTime < strDatetime Then strDatetime = itemActivity.StartTime

                            intActivityBillableDurationOpenTotal = intActivityBillableDurationOpenTotal + intActivityBillableIncrement
                            intActivityBillableCountOpenTotal += 1

                        End If


                    Next

                    For Each Obj As ObjectNamed In ObjectNamed

                        If Obj IsNot Nothing Then
                            Dim fdProjectExtendedField As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(Obj.Name, EntityManagerProject)
                            If Not fdProjectExtendedField Is Nothing Then
                                Select Case fdProjectExtendedField.ACTFieldType
                                    Case Database.FieldDataType.CURRENCY
                                        fdProjectExtendedField.SetValue(ProjectSubEntityGallanex, CDec(Obj.Value))
                                    Case Database.FieldDataType.DECIMAL
                                        fdProjectExtendedField.SetValue(ProjectSubEntityGallanex, CDec(Obj.Value))
                                    Case Database.FieldDataType.INTEGER
                                        fdProjectExtendedField.SetValue(ProjectSubEntityGallanex, CInt(Obj.Value))
                                End Select
                            End If
                        End If
                    Next

                    If strCalculateFieldsCustom.Contains("Activities Count;") Then
                        Dim fdProjectExtendedAExtendedField As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("Activities Count", EntityManagerProject)
                        If Not fdProjectExtendedAExtendedField Is Nothing Then
                            fdProjectExtendedAExtendedField.SetValue(ProjectSubEntityGallanex, CInt(intActivityOpenCount + intActivityClosedCount))
                        Else
                            fHasAllFields = False
                        End If
                    End If

                    If strCalculateFieldsCustom.Contains("Activities Count Open;") Then
                        Dim fdProjectExtendedAExtendedField As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("Activities Count Open", EntityManagerProject)
                        If Not fdProjectExtendedAExtendedField Is Nothing Then
                            fdProjectExtendedAExtendedField.SetValue(ProjectSubEntityGallanex, CInt(intActivityOpenCount))
                        Else
                            fHasAllFields = False
                        End If
                    End If

                    If strCalculateFieldsCustom.Contains("Activities Count Closed;") Then
                        Dim fdProjectExtendedAExtendedField As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("Activities Count Closed", EntityManagerProject)
                        If Not fdProjectExtendedAExtendedField Is Nothing Then
                            fdProjectExtendedAExtendedField.SetValue(ProjectSubEntityGallanex, CInt(intActivityClosedCount))
                        Else
                            fHasAllFields = False
                        End If
                    End If

                    If strCalculateFieldsCustom.Contains("Activities Count Percentage;") Then
                        Dim fdProjectExtendedAExtendedField As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("Activities Count Percentage", EntityManagerProject)
                        If Not fdProjectExtendedAExtendedField Is Nothing Then
                            If (intActivityOpenCount <> 0) And (intActivityClosedCount <> 0) Then
                                ' This writes the cleared share, the same value the list-based
                                ' overload writes, with the operands in the opposite order.
                                fdProjectExtendedAExtendedField.SetValue(ProjectSubEntityGallanex, CDec(intActivityClosedCount / CDbl(intActivityOpenCount + intActivityClosedCount)))
                            ElseIf intActivityClosedCount = intActivityOpenCount + intActivityClosedCount Then
                                fdProjectExtendedAExtendedField.SetValue(ProjectSubEntityGallanex, CDec(1))
                            Else
                                fdProjectExtendedAExtendedField.SetValue(ProjectSubEntityGallanex, CDec(0))
                            End If
                        Else
                            fHasAllFields = False
                        End If
                    End If

                    If strCalculateFieldsCustom.Contains("Activities Next Date;") Then
                        Dim fdProjectExtendedAExtendedField As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("Activities Next Date", EntityManagerProject)
                        If Not fdProjectExtendedAExtendedField Is Nothing Then
                            If strDatetime = Nothing Then
                                fdProjectExtendedAExtendedField.SetValue(ProjectSubEntityGallanex, System.DBNull.Value)
                            Else
                                fdProjectExtendedAExtendedField.SetValue(ProjectSubEntityGallanex, CDate(strDatetime))
                            End If
                        Else
                            fHasAllFields = False
                        End If
                    End If

                    If strCalculateFieldsCustom.Contains("Activities Duration;") Then
                        Dim fdProjectExtendedAExtendedField As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("Activities Duration", EntityManagerProject)
                        If Not fdProjectExtendedAExtendedField Is Nothing Then
                            Select Case fdProjectExtendedAExtendedField.ACTFieldType
                                Case Database.FieldDataType.DECIMAL
                                    fdProjectExtendedAExtendedField.SetValue(ProjectSubEntityGallanex, CDec(decActivityDurationOpenTotal + decActivityDurationClosedTotal))
                                Case Database.FieldDataType.INTEGER
                                    fdProjectExtendedAExtendedField.SetValue(ProjectSubEntityGallanex, CInt(decActivityDurationOpenTotal) + CInt(decActivityDurationClosedTotal))
                            End Select
                        Else
                            fHasAllFields = False
                        End If
                    End If

                    If strCalculateFieldsCustom.Contains("Activities Duration Open;") Then
                        Dim fdProjectExtendedAExtendedField As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("Activities Duration Open", EntityManagerProject)
                        If Not fdProjectExtendedAExtendedField Is Nothing Then
                            Select Case fdProjectExtendedAExtendedField.ACTFieldType
                                Case Database.FieldDataType.DECIMAL
                                    fdProjectExtendedAExtendedField.SetValue(ProjectSubEntityGallanex, CDec(decActivityDurationOpenTotal))
                                Case Database.FieldDataType.INTEGER
                                    fdProjectExtendedAExtendedField.SetValue(ProjectSubEntityGallanex, CInt(decActivityDurationOpenTotal))
                            End Select

                        Else
                            fHasAllFields = False
                        End If
                    End If

                    If strCalculateFieldsCustom.Contains("Activities Duration Closed;") Then
                        Dim fdProjectExtendedAExtendedField As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("Activities Duration Closed", EntityManagerProject)
                        If Not fdProjectExtendedAExtendedField Is Nothing Then
                            Select Case fdProjectExtendedAExtendedField.ACTFieldType
                                Case Database.FieldDataType.DECIMAL
                                    fdProjectExtendedAExtendedField.SetValue(ProjectSubEntityGallanex, CDec(decActivityDurationClosedTotal))
                                Case Database.FieldDataType.INTEGER
                                    fdProjectExtendedAExtendedField.SetValue(ProjectSubEntityGallanex, CInt(decActivityDurationClosedTotal))
                            End Select

                        Else
                            fHasAllFields = False
                        End If
                    End If

                    If strCalculateFieldsCustom.Contains("Activities Duration Percentage;") Then
                        Dim fdProjectExtendedAExtendedField As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("Activities Duration Percentage", EntityManagerProject)
                        If Not fdProjectExtendedAExtendedField Is Nothing Then
                            If (decActivityDurationOpenTotal <> 0) And (decActivityDurationClosedTotal <> 0) Then
                                ' This is the cleared share of total duration, matching the
                                ' list-based overload.
                                fdProjectExtendedAExtendedField.SetValue(ProjectSubEntityGallanex, CDec(decActivityDurationClosedTotal / (decActivityDurationOpenTotal + decActivityDurationClosedTotal)))
                            ElseIf decActivityDurationClosedTotal = decActivityDurationOpenTotal + decActivityDurationClosedTotal Then
                                fdProjectExtendedAExtendedField.SetValue(ProjectSubEntityGallanex, CDec(1))
                            Else
                                fdProjectExtendedAExtendedField.SetValue(ProjectSubEntityGallanex, CDec(0))
                            End If
                        Else
                            fHasAllFields = False
                        End If
                    End If

                    If strCalculateFieldsCustom.Contains("Activities Billable Duration;") Then
                        Dim fdProjectExtendedAExtendedField As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("Activities Billable Duration", EntityManagerProject)
                        If Not fdProjectExtendedAExtendedField Is Nothing Then
                            fdProjectExtendedAExtendedField.SetValue(ProjectSubEntityGallanex, CInt(intActivityBillableDurationOpenTotal + intActivityBillableDurationClosedTotal))
                        Else
                            fHasAllFields = False
                        End If
                    End If

                    If strCalculateFieldsCustom.Contains("Activities Billable Duration Open;") Then
                        Dim fdProjectExtendedAExtendedField As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("Activities Billable Duration Open", EntityManagerProject)
                        If Not fdProjectExtendedAExtendedField Is Nothing Then
                            fdProjectExtendedAExtendedField.SetValue(ProjectSubEntityGallanex, CInt(intActivityBillableDurationOpenTotal))
                        Else
                            fHasAllFields = False
                        End If
                    End If

                    If strCalculateFieldsCustom.Contains("Activities Billable Duration Closed;") Then
                        Dim fdProjectExtendedAExtendedField As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("Activities Billable Duration Closed", EntityManagerProject)
                        If Not fdProjectExtendedAExtendedField Is Nothing Then
                            fdProjectExtendedAExtendedField.SetValue(ProjectSubEntityGallanex, CInt(intActivityBillableDurationClosedTotal))
                        Else
                            fHasAllFields = False
                        End If
                    End If

                    If strCalculateFieldsCustom.Contains("Activities Billable Duration Percentage;") Then
                        Dim fdProjectExtendedAExtendedField As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("Activities Billable Duration Percentage", EntityManagerProject)
                        If Not fdProjectExtendedAExtendedField Is Nothing Then
                            If (intActivityBillableDurationOpenTotal <> 0) And (intActivityBillableDurationClosedTotal <> 0) Then
                                fdProjectExtendedAExtendedField.SetValue(ProjectSubEntityGallanex, CDec(intActivityBillableDurationClosedTotal / CDbl(intActivityBillableDurationOpenTotal + intActivityBillableDurationClosedTotal)))
                            ElseIf intActivityBillableDurationClosedTotal = intActivityBillableDurationOpenTotal + intActivityBillableDurationClosedTotal Then
                                fdProjectExtendedAExtendedField.SetValue(ProjectSubEntityGallanex, CDec(1))
                            Else
                                fdProjectExtendedAExtendedField.SetValue(ProjectSubEntityGallanex, CDec(0))
                            End If
                        Else
                            fHasAllFields = False
                        End If
                    End If


                    If strCalculateFieldsCustom.Contains("Activities Billable Count;") Then
                        Dim fdProjectExtendedAExtendedField As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("Activities Billable Count", EntityManagerProject)
                        If Not fdProjectExtendedAExtendedField Is Nothing Then
                            fdProjectExtendedAExtendedField.SetValue(ProjectSubEntityGallanex, CInt(intActivityBillableCountOpenTotal + intActivityBillableCountClosedTotal))
                        Else
                            fHasAllFields = False
                        End If
                    End If

                    If strCalculateFieldsCustom.Contains("Activities Billable Count Open;") Then
                        Dim fdProjectExtendedAExtendedField As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("Activities Billable Count Open", EntityManagerProject)
                        If Not fdProjectExtendedAExtendedField Is Nothing Then
                            fdProjectExtendedAExtendedField.SetValue(ProjectSubEntityGallanex, CInt(intActivityBillableCountOpenTotal))
                        Else
                            fHasAllFields = False
                        End If
                    End If

                    If strCalculateFieldsCustom.Contains("Activities Billable Count Closed;") Then
                        Dim fdProjectExtendedAExtendedField As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("Activities Billable Count Closed", EntityManagerProject)
                        If Not fdProjectExtendedAExtendedField Is Nothing Then
                            fdProjectExtendedAExtendedField.SetValue(ProjectSubEntityGallanex, CInt(intActivityBillableCountClosedTotal))
                        Else
                            fHasAllFields = False
                        End If
                    End If

                    If strCalculateFieldsCustom.Contains("Activities Billable Count Percentage;") Then
                        Dim fdProjectExtendedAExtendedField As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("Activities Billable Count Percentage", EntityManagerProject)
                        If Not fdProjectExtendedAExtendedField Is Nothing Then
                            If (intActivityBillableCountOpenTotal <> 0) And (intActivityBillableCountClosedTotal <> 0) Then
                                fdProjectExtendedAExtendedField.SetValue(ProjectSubEntityGallanex, CDec(intActivityBillableCountClosedTotal / CDbl(intActivityBillableCountOpenTotal + intActivityBillableCountClosedTotal)))
                            ElseIf intActivityBillableCountClosedTotal = intActivityBillableCountOpenTotal + intActivityBillableCountClosedTotal Then
                                fdProjectExtendedAExtendedField.SetValue(ProjectSubEntityGallanex, CDec(1))
                            Else
                                fdProjectExtendedAExtendedField.SetValue(ProjectSubEntityGallanex, CDec(0))
                            End If
                        Else
                            fHasAllFields = False
                        End If
                    End If

                    ' The single Update saves every staged total on the project object used in
                    ' this call.
                    ProjectSubEntityGallanex.Update()

                    Return fHasAllFields

                End If

            End If

        Catch ex As Exception
            Throw ex
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Reads one field of an activity's extended record. It finds the record through the activity's
    ''' relation link on every call, resolves the name with GetFieldDescriptorByANYString, and
    ''' returns the raw value as Object, so callers choose the conversion. Exceptions are rethrown.
    ''' </summary>
    Public Shared Function getActivityExtendedValue(ByVal HostFramework As ActFramework _
                                            , ByVal EntityDataMode As GallanexEnumorators.EntityDataMode _
                                            , ByVal FieldAlias As String _
                                            , ByVal Activity As Activity _
                                            , ByVal cEntityManagerExtended As CustomSubEntityManager(Of CustomSubEntityGallanex) _
                                            , ByVal cEntityManagerRelation As CustomSubEntityManager(Of CustomSubEntityGallanex) _
                                            ) As Object
        Try
            ' This lookup only reads; an activity without a link gives Nothing even when the field
            ' exists, and no record is created.
            Dim SubEntityActivityExtended As CustomSubEntityGallanex = getActivityExtenedEntity(HostFramework, EntityDataMode, Activity, cEntityManagerExtended, cEntityManagerRelation)
            Dim fd As CustomEntityFieldDescriptor = GetFieldDescriptorByANYString(FieldAlias, cEntityManagerExtended)
            ' An alias that does not resolve on the extended entity, or an activity with no
            ' extended record, returns Nothing.
            If fd IsNot Nothing AndAlso SubEntityActivityExtended IsNot Nothing Then Return [fd].GetValue(SubEntityActivityExtended)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Writes one field of an activity's extended record and saves it with Update. The record is
    ''' the one passed in, or else the one setActivityExtenedEntity finds or creates for the
    ''' activity; HostApplication is passed on to that call. The result is True after a save and
    ''' False when the field name does not resolve.
    ''' </summary>
    Public Shared Function setActivityExtendedValue(ByRef HostApplication As Act.UI.ActApplication _
                                                    , ByVal HostFramework As ActFramework _
                                                    , ByVal EntityDataMode As GallanexEnumorators.EntityDataMode _
                                                    , ByVal FieldAlias As String _
                                                    , ByVal Activity As Activity _
                                                    , ByVal value As Object _
                                                    , ByVal SubEntityActivityExtended As CustomSubEntityGallanex _
                                                    , ByVal cEntityManagerExtended As CustomSubEntityManager(Of CustomSubEntityGallanex) _
                                                    , ByVal cEntityManagerRelation As CustomSubEntityManager(Of CustomSubEntityGallanex) _
                                                    ) As Boolean
        Try
            ' When no extended record is passed in, the next call may create one and its relation
            ' row, so a set can write new records.
            If (SubEntityActivityExtended Is Nothing) Then SubEntityActivityExtended = setActivityExtenedEntity(HostApplication, HostFramework, EntityDataMode, Activity, cEntityManagerExtended, cEntityManagerRelation)
            ' The field is resolved with GetFieldDescriptorByANYString, the same helper the read
            ' path uses, so a name that reads will also write.
            Dim fd As CustomEntityFieldDescriptor = GetFieldDescriptorByANYString(FieldAlias, cEntityManagerExtended)
            ' When the alias does not resolve, nothing is written, Update is skipped and the
            ' result is False.
            If fd IsNot Nothing Then
                ' A value that is Nothing clears the field. Any other value, including zero
                ' or False, is written as given.
                If value Is Nothing Then
                    fd.SetValue(SubEntityActivityExtended, Nothing)
                Else
                    fd.SetValue(SubEntityActivityExtended, value)
                End If
                ' Update runs on each call, so setting several fields this way saves the record
                ' once per field; passing the same record each time at least avoids repeating the
                ' lookup.
                SubEntityActivityExtended.Update()
                Return True
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Links an activity to a project record and returns the link row, creating the row when
    ''' GetRelationRow does not find it. No other link the activity already has is removed first.
    ''' </summary>
    Public Shared Function setActivityAttachedToProject(ByVal HostFramework As ActFramework _
                                        , ByVal EntityDataMode As GallanexEnumorators.EntityDataMode _
                                        , ByVal Activity As Activity _
                                        , ByVal ProjectEntityID As System.Guid _
                                        , ByVal ProjectEntityName As String) As DataRow
        Dim EntityManagerRelation As CustomSubEntityManager(Of CustomSubEntityGallanex) = GetEntityManager(HostFramework, ACTData.GALLANEX_RELATION_ENTITY_NAME)
        Dim strTableDataSource As String = ACTData.GetTableName(ACTData.ACTTableName.TBL_ACTIVITY)
        ' Project links use the activity as child, stored under the ACTData.GetTableName name.
        ' Extended-record links use the activity as parent, stored under the enum member name. The
        ' two kinds of row never match each other's lookups. Passing True creates the link when it
        ' is missing.
        Return GetRelationRow(HostFramework, EntityDataMode, EntityManagerRelation, ProjectEntityID, ProjectEntityName, Activity.ActivityId, strTableDataSource, True)
    End Function

    ''' <summary>
    ''' This is the read-only counterpart of setActivityAttachedToProject: the same lookup with
    ''' AddIfNotFound False, returning the row or Nothing.
    ''' </summary>
    Public Shared Function getActivityAttachedToProject(ByVal HostFramework As ActFramework _
                                        , ByVal EntityDataMode As GallanexEnumorators.EntityDataMode _
                                        , ByVal Activity As Activity _
                                        , ByVal ProjectEntityID As System.Guid _
                                        , ByVal ProjectEntityName As String) As DataRow
        Dim EntityManagerRelation As CustomSubEntityManager(Of CustomSubEntityGallanex) = GetEntityManager(HostFramework, ACTData.GALLANEX_RELATION_ENTITY_NAME)
        Dim strTableDataSource As String = ACTData.GetTableName(ACTData.ACTTableName.TBL_ACTIVITY)
        Return GetRelationRow(HostFramework, EntityDataMode, EntityManagerRelation, ProjectEntityID, ProjectEntityName, Activity.ActivityId, strTableDataSource, False)
    End Function

    ''' <summary>
    ''' Tells whether the activity has a link as child in the relation table. The project ID is
    ''' passed as Nothing and only the project entity's name is given, so the answer concerns any
    ''' record of that project table, not one project. EntityManagerProject must not be Nothing,
    ''' because its ManagedEntity name is read before the lookup; getProjectSubEntity checks this
    ''' first.
    ''' </summary>
    Public Shared Function isActivityAttachedToProject(ByRef HostApplication As Act.UI.ActApplication _
                                                        , ByVal HostFramework As ActFramework _
                                                        , ByVal EntityDataMode As GallanexEnumorators.EntityDataMode _
                                                        , ByVal Activity As Activity _
                                                        , ByVal EntityManagerProject As CustomSubEntityManager(Of CustomSubEntityGallanex)) As Boolean
        Try
            Dim EntityManagerRelation As CustomSubEntityManager(Of CustomSubEntityGallanex) = GetEntityManager(HostFramework, ACTData.GALLANEX_RELATION_ENTITY_NAME)
            Dim strTableDataSource As String = ACTData.GetTableName(ACTData.ACTTableName.TBL_ACTIVITY)
            ' Nothing is added because AddIfNotFound is False. Any relation row found for this
            ' activity counts as attached.
            Dim drowRelation As DataRow = GetRelationRow(HostFramework, EntityDataMode, EntityManagerRelation, Nothing, EntityManagerProject.ManagedEntity.Name, Activity.ActivityId, strTableDataSource, False)
            If drowRelation Is Nothing Then
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Gets or creates the extended record for an activity, taking its owners from the activity's
    ''' contacts. It builds the contact list with GetCurrentContacts and hands over to the full
    ''' overload below.
    ''' </summary>
    Public Shared Function setActivityExtenedEntity(ByRef HostApplication As Act.UI.ActApplication, ByVal HostFramework As ActFramework, ByVal EntityDataMode As GallanexEnumorators.EntityDataMode, ByVal Activity As Activity _
                                                    , ByVal cEntityManagerExtended As CustomSubEntityManager(Of CustomSubEntityGallanex) _
                                                    , ByVal cEntityManagerRelation As CustomSubEntityManager(Of CustomSubEntityGallanex) _
                                                    ) As CustomSubEntityGallanex
        Try
            Dim ContactList As Act.Framework.Contacts.ContactList = Nothing
            ' With a Nothing activity the list stays Nothing, and the overload below then returns
            ' Nothing without creating anything.
            If Activity IsNot Nothing Then
                ContactList = GetCurrentContacts(HostApplication, HostFramework, Activity.ActivityContacts, False)
            End If

            ' cEntityManagerExtended is passed both as the manager that creates the record and as
            ' the one used to find an existing record.
            Return setActivityExtenedEntity(HostApplication, HostFramework, EntityDataMode, cEntityManagerExtended, ContactList, Activity, cEntityManagerExtended, cEntityManagerRelation)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Returns the activity's extended record, creating it when none is linked. A new record is
    ''' owned by ContactList and gets the activity's ID and the extended-table name in its parent
    ''' fields. It is then saved and linked by a relation row whose parent is the activity and whose
    ''' child is the new record. The result is Nothing when EntityManager is Nothing or no contact
    ''' list can be found.
    ''' </summary>
    Public Shared Function setActivityExtenedEntity(ByRef HostApplication As Act.UI.ActApplication _
                                                    , ByVal HostFramework As ActFramework _
                                                    , ByVal EntityDataMode As GallanexEnumorators.EntityDataMode _
                                                    , ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) _
                                                    , ByVal ContactList As Act.Framework.Contacts.ContactList _
                                                    , ByVal Activity As Activity _
                                                    , ByVal cEntityManagerExtended As CustomSubEntityManager(Of CustomSubEntityGallanex) _
                                                    , ByVal cEntityManagerRelation As CustomSubEntityManager(Of CustomSubEntityGallanex) _
                                                    ) As CustomSubEntityGallanex
        Try

            If EntityManager Is Nothing Then
                Return Nothing
            End If

            ' A contact list from the caller takes precedence; the activity's own contacts are
            ' gathered only when none was passed.
            If (ContactList Is Nothing) AndAlso (Activity IsNot Nothing) Then
                ContactList = GetCurrentContacts(HostApplication, HostFramework, Activity.ActivityContacts, False)
            End If

            ' Without contacts the function returns Nothing and creates no record, because a new
            ' record needs owners before Update.
            If ContactList IsNot Nothing Then

                If EntityManager Is Nothing Then
                    Throw New Gallanex.Common.Classes.ExceptionCustom.ACTEntityManagerIsNull("Entity manager was not found: SubEntityItemAddExtendedActivity")
                End If

                Dim SubEntityActivityExtendedGallanex As CustomSubEntityGallanex = Nothing

                ' The relation table is searched first, and EntityManager is used only when a
                ' record must be created.
                SubEntityActivityExtendedGallanex = getActivityExtenedEntity(HostFramework, EntityDataMode, Activity, cEntityManagerExtended, cEntityManagerRelation)

                If SubEntityActivityExtendedGallanex Is Nothing Then
                    ' A new extended record is created only when the relation lookup finds none,
                    ' so at most one is kept per activity.
                    SubEntityActivityExtendedGallanex = CType(EntityManager.CreateEntity, CustomSubEntityGallanex)
                    ' Owners are set before any field is written or the record is saved.
                    SubEntityActivityExtendedGallanex.SetContacts(ContactList)

                    Try

                        If Activity IsNot Nothing Then

                            ' ParentEntityID and ParentEntityName are optional on the extended
                            ' table. Each is written only when its alias resolves, and the record
                            ' is saved either way.
                            Dim fdparentEntityID As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", EntityManager)
                            ' The activity ID is stored as a string, so filters on ParentEntityID
                            ' must compare against ActivityId.ToString.
                            If fdparentEntityID IsNot Nothing Then fdparentEntityID.SetValue(SubEntityActivityExtendedGallanex, Activity.ActivityId.ToString)

                            Dim fdparentEntityName As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", EntityManager)
                            ' The parent name written on the record is the extended-table name
                            ' constant. The relation row differs: its parent name is the activity
                            ' table's enum member name.
                            If fdparentEntityName IsNot Nothing Then fdparentEntityName.SetValue(SubEntityActivityExtendedGallanex, ACTData.GALLANEX_EXTENDED_ACTIVITY)

                        End If

                        ' The record is saved before the relation row is written, and the row then
                        ' stores the saved record's ID as its child.
                        SubEntityActivityExtendedGallanex.Update()

                        ' True asks GetRelationRow to create the link, since the lookup above has
                        ' just missed; the row it returns is not used here.
                        GetRelationRow(HostFramework, EntityDataMode, cEntityManagerRelation, Activity.ActivityId, ACTData.ACTTableName.TBL_ACTIVITY.ToString, SubEntityActivityExtendedGallanex.ID, ACTData.GALLANEX_EXTENDED_ACTIVITY, True)

                    Catch ex As Exception
                        ' An error here is only logged, and the record is still returned. If
                        ' Update succeeded but the relation row failed, the record exists but
                        ' later lookups will not find it.
                        LogError.Write(ex, "SetValue:ParentEntityID")
                    End Try
                End If

                Return SubEntityActivityExtendedGallanex

            End If

        Catch ex As Exception
            ' A bare Throw keeps the original stack trace.
            Throw
        Finally

        End Try
    End Function

    ''' <summary>
    ''' Finds an activity's extended record directly by a parent-ID field on the extended table,
    ''' without the relation table. The caller supplies that field's descriptor, and the filter
    ''' compares it with the activity ID in Guid text form, which is what setActivityExtenedEntity
    ''' writes into ParentEntityID. When several records match, the first in the returned list is
    ''' used.
    ''' </summary>
    Public Shared Function getActivityExtenedEntity(ByVal HostFramework As ActFramework _
                                        , ByVal EntityDataMode As GallanexEnumorators.EntityDataMode _
                                        , ByVal Activity As Activity _
                                        , ByVal cEntityManagerExtended As CustomSubEntityManager(Of CustomSubEntityGallanex) _
                                        , ByVal cEntityManagerRelation As CustomSubEntityManager(Of CustomSubEntityGallanex) _
                                        , ByVal PatrentEntityIDFieldDescriptor As CustomEntityFieldDescriptor) As CustomSubEntityGallanex
        Try
            Dim fltCriteria(0) As IFilterCriteria
            fltCriteria(0) = New ComparisonFilterCriteria(PatrentEntityIDFieldDescriptor, ComparisonFilterCriteria.Operation.Equals, Activity.ActivityId.ToString)
            Dim cEntityList As CustomEntityList(Of CustomSubEntityGallanex) = cEntityManagerExtended.GetCustomEntities(Nothing, fltCriteria)
            If cEntityList.Count = 0 Then
                Return Nothing
            Else
                Return cEntityList.Item(0)
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Finds an activity's extended record through the relation table. It reads the link whose
    ''' parent is the activity, then loads the record named by the link's ChildEntityID from the
    ''' extended manager. The result is Nothing when no link is found. getActivityExtendedValue uses
    ''' this lookup, and setActivityExtenedEntity uses it before creating anything.
    ''' </summary>
    Public Shared Function getActivityExtenedEntity(ByVal HostFramework As ActFramework _
                                        , ByVal EntityDataMode As GallanexEnumorators.EntityDataMode _
                                        , ByVal Activity As Activity _
                                        , ByVal cEntityManagerExtended As CustomSubEntityManager(Of CustomSubEntityGallanex) _
                                        , ByVal cEntityManagerRelation As CustomSubEntityManager(Of CustomSubEntityGallanex)) As CustomSubEntityGallanex
        Try
            Dim ProjectID As System.Guid
            ' This uses the same parent name and child name that setActivityExtenedEntity writes.
            ' Changing either string on one side only makes every lookup miss. Nothing is added
            ' here because AddIfNotFound is False.
            Dim drowRelation As DataRow = GetRelationRow(HostFramework, EntityDataMode, cEntityManagerRelation, Activity.ActivityId, ACTData.ACTTableName.TBL_ACTIVITY.ToString, ProjectID, ACTData.GALLANEX_EXTENDED_ACTIVITY, False)
            If drowRelation Is Nothing Then
                Return Nothing
            Else
                ' The child ID is stored as text in the relation row and is parsed back into a
                ' Guid here. A malformed value throws and the exception is rethrown.
                Return CustomSubEntity.GetCustomSubEntityByGuid(New System.Guid(drowRelation("ChildEntityID").ToString), cEntityManagerExtended)
            End If
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Returns the project record that an activity is linked to, or Nothing. The link is found with
    ''' the activity as child and the project entity's name as parent name. The record is then
    ''' loaded from the project manager by the link's ParentEntityID text.
    ''' </summary>
    Public Shared Function getProjectActitityIsAttachedTo(ByVal HostFramework As ActFramework _
                                        , ByVal EntityDataMode As GallanexEnumorators.EntityDataMode _
                                        , ByVal ActivityID As System.Guid _
                                        , ByVal EntityManagerProject As CustomSubEntityManager(Of CustomSubEntityGallanex)) As CustomSubEntityGallanex
        Try
            Dim ProjectEntityID As System.Guid
            Dim EntityManagerRelation As CustomSubEntityManager(Of CustomSubEntityGallanex) = GetEntityManager(HostFramework, ACTData.GALLANEX_RELATION_ENTITY_NAME)
            Dim strTableDataSource As String = ACTData.GetTableName(ACTData.ACTTableName.TBL_ACTIVITY)
            ' Reads only; no relation row is created. The project is the parent of the first row
            ' whose child is this activity.
            Dim drowRelation As DataRow = GetRelationRow(HostFramework, EntityDataMode, EntityManagerRelation, ProjectEntityID, EntityManagerProject.ManagedEntity.Name, ActivityID, strTableDataSource, False)
            If drowRelation Is Nothing Then
                Return Nothing
            Else
                ' A ParentEntityID that is not Guid text makes New System.Guid throw, and the
                ' exception is rethrown to the caller.
                Return CustomSubEntity.GetCustomSubEntityByGuid(New System.Guid(drowRelation("ParentEntityID").ToString), EntityManagerProject)
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Reports whether both tables this class relies on are present, without creating anything or
    ''' showing any UI.
    ''' </summary>
    Public Overloads Shared Function ExtendedCustomTablesInstalled(ByVal HostFramework As ActFramework) As Boolean
        Try

            ' Both the extended activity table and the relation table must exist. On an exception
            ' the error is logged and False is returned.
            If GetCustomEntityDescriptor(HostFramework, ACTData.GALLANEX_EXTENDED_ACTIVITY) Is Nothing Or GetCustomEntityDescriptor(HostFramework, ACTData.GALLANEX_RELATION_ENTITY_NAME) Is Nothing Then
                Return False
            End If
            Return True

        Catch ex As Exception
            LogError.Write(ex, "ExtendedCustomTablesInstalled:HostFramework")
        End Try
    End Function

    ''' <summary>
    ''' Returns exactly what the installer overload below returns for the same remaining arguments.
    ''' </summary>
    Public Overloads Shared Function ExtendedCustomTablesInstalled(ByVal HostFramework As ActFramework _
                                                        , ByVal xxxPreferencesCVP As Preferences_Calendar _
                                                        , ByVal PreferencesDIT As Preferences_Impact _
                                                        , ByVal AvailViewsDataTable As ModuleOptions.AvailViewsDataTable _
                                                        , ByVal InstallProjectTable As Boolean _
                                                        , ByVal lDisplayDialog As Boolean) As Boolean
        ' xxxPreferencesCVP is not forwarded; only the Impact preferences reach the install logic.
        Return ExtendedCustomTablesInstalled(HostFramework, PreferencesDIT, AvailViewsDataTable, InstallProjectTable, lDisplayDialog)
    End Function

    ''' <summary>
    ''' Installs the relation and extended activity tables when either is missing. It can also
    ''' import a Projects table from a template file, together with a view entry and three sample
    ''' records. It refuses with a message when the user may not modify the database, and asks
    ''' through a welcome form unless lDisplayDialog is False. Errors anywhere on the install path
    ''' are logged and give False.
    ''' </summary>
    Public Overloads Shared Function ExtendedCustomTablesInstalled(ByVal HostFramework As ActFramework _
                                        , ByVal PreferencesDIT As Preferences_Impact _
                                        , ByVal AvailViewsDataTable As ModuleOptions.AvailViewsDataTable _
                                        , ByVal InstallProjectTable As Boolean _
                                        , ByVal lDisplayDialog As Boolean) As Boolean
        Try


            ' Or evaluates both lookups. Either table missing starts the install path.
            If GetCustomEntityDescriptor(HostFramework, ACTData.GALLANEX_EXTENDED_ACTIVITY) Is Nothing Or GetCustomEntityDescriptor(HostFramework, ACTData.GALLANEX_RELATION_ENTITY_NAME) Is Nothing Then

                ' Rights are checked before any dialog is shown. A subscriber database gets an
                ' information message; any other refusal gets a warning.
                If Not CanUserModifyDatabase(HostFramework) Then
                    If HostFramework.ActDatabase.IsSubscriber Then
                        MessageBox.Show("You cannot make changes to a remote database .", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        MessageBox.Show("You do not have privileges to make changes to the database .", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                    Return False
                Else
                    ' The form takes the preferences and is created even when it will not be
                    ' shown; Dispose below releases it on both paths.
                    Dim frmWelcomeExtendeTable As New frmWelcomeExtendeTable(PreferencesDIT)
                    Dim frmWelcomeExtendeTableDialogResult As DialogResult = DialogResult.None

                    If lDisplayDialog Then
                        frmWelcomeExtendeTableDialogResult = frmWelcomeExtendeTable.ShowDialog
                    Else
                        ' With lDisplayDialog False, installation goes ahead as if the user had
                        ' answered Yes.
                        frmWelcomeExtendeTableDialogResult = DialogResult.Yes
                    End If
                    frmWelcomeExtendeTable.Dispose()

                    ' Any result other than Yes, such as closing the form, returns False and
                    ' creates nothing.
                    If frmWelcomeExtendeTableDialogResult = DialogResult.Yes Then

                        ' The relation table is made first. Each add function returns True for a
                        ' table that already exists, so after a partial install a later run
                        ' creates only what is missing. The extended opportunity table is not
                        ' created on this path.
                        If Not CustomSubEntityRelations.addRelationTable(HostFramework) Then Return False
                        If Not CustomSubEntityRelations.addExtendedActivityTable(HostFramework) Then Return False

                        ' A failed import or a missing template file still ends in True. Only an
                        ' exception outside the inner Try blocks turns the result into False.
                        If InstallProjectTable Then

                            ' Application.StartupPath has no trailing separator, which is why the
                            ' relative path begins with a backslash.
                            Dim TheFolder As String = Application.StartupPath & "\Plugins\Gallanex Computing\CustomViewTemplates\Projects\"
                            Dim Nameoffile = TheFolder & "Project tracking with Activities.zip"

                            Dim strParent As ParentEntity = Nothing
                            ' This uses the same host-version rule as addExtendedActivityTable, so
                            ' the Projects table gets the same parent entities.
                            If Assembly.GetEntryAssembly.GetName.Version > New System.Version(12, 0, 0, 0) Then
                                strParent = ParentEntity.Contacts Or ParentEntity.Companies Or ParentEntity.Groups Or ParentEntity.Opportunities
                            Else
                                strParent = ParentEntity.Contacts Or ParentEntity.Companies Or ParentEntity.Groups
                            End If

                            ' Existence is checked first, so a missing file gives the warning in
                            ' the Else branch rather than an import error.
                            If System.IO.File.Exists(Nameoffile) Then
                                ' The table name, nickname and description are fixed strings, the
                                ' parent flags come from the version rule above, and the shared
                                ' preference folder is passed along. Only a True result goes on to
                                ' add the view and the sample records.
                                If (ImportCustomTableSettings(HostFramework, "Projects", "Projects", "Project table for the Calendar Toolkit", strParent, True, PreferencesDIT.PreferenceFolderShared, Nameoffile, String.Empty, True, True, True, True, True, True, True, True, True, True, True)) = True Then

                                    ' The view row is keyed Projects and has its list, detail-tab
                                    ' and calendar flags set. Its calendar is mapped to the Start
                                    ' DateTime, End DateTime and Project Name fields, which the
                                    ' sample records below fill in.
                                    Dim rowDataRowView As ModuleOptions.AvailViewsRow = AvailViewsDataTable.NewRow
                                    rowDataRowView.ViewCustomTableDisplayName = "Projects"
                                    rowDataRowView.ViewCustomTableName = "Projects"
                                    rowDataRowView.ViewKey = "Projects"
                                    rowDataRowView.ListView = True
                                    rowDataRowView.ContactDetails = True
                                    rowDataRowView.CompanyDetails = True
                                    rowDataRowView.GroupDetails = True
                                    rowDataRowView.OppDetails = True
                                    rowDataRowView.CalendarSwitch = True
                                    rowDataRowView.CalendarStartDate = "Start DateTime"
                                    rowDataRowView.CalendarEndDate = "End DateTime"
                                    rowDataRowView.CalendarDescription = "Project Name"
                                    AvailViewsDataTable.Rows.Add(rowDataRowView)
                                    ' The new view row is committed into the table before the
                                    ' whole table is saved through the preferences.
                                    AvailViewsDataTable.AcceptChanges()
                                    PreferencesDIT.SaveModulesDataSet(HostFramework, AvailViewsDataTable)

                                    ' Errors while adding the sample projects are swallowed. The
                                    ' success message below still appears.
                                    Try
                                        ' Each sample is saved only at its own Update. An
                                        ' exception therefore stops at that point: earlier samples
                                        ' stay saved and later ones are not made.
                                        Dim bEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = GetEntityManager(HostFramework, "Projects")
                                        ' Create source
                                        Dim bsourceTable As Object = New BindingSource
                                        ' The list is bound to a BindingSource so that each AddNew
                                        ' returns a new project record. Owners are set on each
                                        ' record before its Update.
                                        Dim bEntityList As CustomEntityList(Of CustomSubEntityGallanex) = GetEntityList(bEntityManager, HostFramework.Contacts.GetMyRecord, Nothing, Nothing)
                                        bsourceTable.DataSource = bEntityList
                                        Dim bSubEntityGallanex As CustomSubEntityGallanex = bsourceTable.AddNew
                                        bSubEntityGallanex.SetContacts(HostFramework.Contacts.GetContactAsContactList(HostFramework.Contacts.GetMyRecord))
                                        ' Each field is found by name with
                                        ' GetFieldDescriptorByANYString and cast to
                                        ' MutableEntityFieldDescriptor. A name missing from the
                                        ' imported table yields Nothing, and the SetValue call
                                        ' then throws into the empty Catch.
                                        CType(GetFieldDescriptorByANYString("Project Name", bEntityManager), Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(bSubEntityGallanex, "Calendar Toolkit Rollout")
                                        CType(GetFieldDescriptorByANYString("Location", bEntityManager), Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(bSubEntityGallanex, "NYC USA")
                                        CType(GetFieldDescriptorByANYString("Project Type", bEntityManager), Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(bSubEntityGallanex, "Installation")
                                        CType(GetFieldDescriptorByANYString("Project Lead", bEntityManager), Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(bSubEntityGallanex, "Alex Morgan")
                                        CType(GetFieldDescriptorByANYString("Status", bEntityManager), Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(bSubEntityGallanex, "Prospect")
                                        CType(GetFieldDescriptorByANYString("Description", bEntityManager), Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(bSubEntityGallanex, "Installation of the Gallanex Calendar Toolkit as soon as possible.")
                                        ' The samples start today, tomorrow and in four days, and
                                        ' each lasts three days: 0–3, 1–4 and 4–7.
                                        Dim startDate As Date = Now.Date
                                        Dim endDate As Date = Now.Date.AddDays(3)
                                        CType(GetFieldDescriptorByANYString("Start DateTime", bEntityManager), Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(bSubEntityGallanex, startDate)
                                        CType(GetFieldDescriptorByANYString("End DateTime", bEntityManager), Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(bSubEntityGallanex, endDate)
                                        ' This saves the first sample; the same BindingSource
                                        ' supplies the next new record.
                                        bSubEntityGallanex.Update()

                                        bSubEntityGallanex = bsourceTable.AddNew
                                        bSubEntityGallanex.SetContacts(HostFramework.Contacts.GetContactAsContactList(HostFramework.Contacts.GetMyRecord))
                                        CType(GetFieldDescriptorByANYString("Project Name", bEntityManager), Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(bSubEntityGallanex, "Calendar Toolkit")
                                        CType(GetFieldDescriptorByANYString("Location", bEntityManager), Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(bSubEntityGallanex, "London, UK")
                                        CType(GetFieldDescriptorByANYString("Project Type", bEntityManager), Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(bSubEntityGallanex, "Installation")
                                        CType(GetFieldDescriptorByANYString("Project Lead", bEntityManager), Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(bSubEntityGallanex, "Alex Morgan")
                                        CType(GetFieldDescriptorByANYString("Status", bEntityManager), Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(bSubEntityGallanex, "Key Customer")
                                        CType(GetFieldDescriptorByANYString("Description", bEntityManager), Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(bSubEntityGallanex, "Installation of the Gallanex Calendar Toolkit as soon as possible.")
                                        startDate = Now.Date.AddDays(1)
                                        endDate = Now.Date.AddDays(4)
                                        CType(GetFieldDescriptorByANYString("Start DateTime", bEntityManager), Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(bSubEntityGallanex, startDate)
                                        CType(GetFieldDescriptorByANYString("End DateTime", bEntityManager), Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(bSubEntityGallanex, endDate)
                                        bSubEntityGallanex.Update()

                                        bSubEntityGallanex = bsourceTable.AddNew
                                        bSubEntityGallanex.SetContacts(HostFramework.Contacts.GetContactAsContactList(HostFramework.Contacts.GetMyRecord))
                                        CType(GetFieldDescriptorByANYString("Project Name", bEntityManager), Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(bSubEntityGallanex, "Oppportunity Toolkit")
                                        CType(GetFieldDescriptorByANYString("Location", bEntityManager), Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(bSubEntityGallanex, "Sydney NSW")
                                        CType(GetFieldDescriptorByANYString("Project Type", bEntityManager), Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(bSubEntityGallanex, "Installation")
                                        CType(GetFieldDescriptorByANYString("Project Lead", bEntityManager), Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(bSubEntityGallanex, "Alex Morgan")
                                        CType(GetFieldDescriptorByANYString("Status", bEntityManager), Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(bSubEntityGallanex, "Customer")
                                        CType(GetFieldDescriptorByANYString("Description", bEntityManager), Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(bSubEntityGallanex, "Installation of the Gallanex Calendar Toolkit as soon as possible.")
                                        startDate = Now.Date.AddDays(4)
                                        endDate = Now.Date.AddDays(7)
                                        CType(GetFieldDescriptorByANYString("Start DateTime", bEntityManager), Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(bSubEntityGallanex, startDate)
                                        CType(GetFieldDescriptorByANYString("End DateTime", bEntityManager), Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(bSubEntityGallanex, endDate)
                                        ' The third and last sample is saved here; the list is not
                                        ' used after this.
                                        bSubEntityGallanex.Update()

                                    Catch ex As Exception
                                    End Try

                                    ' This question appears after the sample step whether or not
                                    ' the samples were added.
                                    If MessageBox.Show("A custom table named 'Projects' has been successfully added." & ControlChars.Cr & ControlChars.Cr & _
                                                       "Do you want to design the data-entry form now? " & ControlChars.Cr, "Impact - Calendar View Plus", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then
                                        Try
                                            Dim DLYFileName As String = PreferencesDIT.PreferenceFolderShared & "Projects.dly"
                                            If System.IO.File.Exists(DLYFileName) Then
                                            End If
                                        Catch ex As Exception
                                            LogError.Write(ex, "EditForm:PROJECTS")
                                        End Try
                                    End If

                                End If
                            Else

                                ' A missing template file only shows a warning. The extended
                                ' tables are kept and the function still returns True.
                                MessageBox.Show("File is missing: " & Nameoffile, "Impact - Calendar View Plus", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                            End If

                        End If

                        ' This is reached on the Yes path once both add calls have returned True,
                        ' whatever happened with the Projects import.
                        Return True
                    Else
                        Return False
                    End If
                End If
            End If
            ' This line is reached only when both tables already exist. True therefore means the
            ' tables were created during this call, not merely that they are present.
            Return False
        Catch ex_e As Exception
            ' The log tag is the method name. A False from here can come after tables were already
            ' created, for example when saving the view table fails.
            LogError.Write(ex_e, "ExtendedCustomTablesInstalled")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Decides from a settings data set whether activities of a given type may be tracked. The
    ''' first table of dsTypesProjects lists type names in Column2 with an isEnabled flag, and a
    ''' type with no row is not tracked. Any exception, such as a Nothing data set or a missing
    ''' column, is logged and gives False.
    ''' </summary>
    Public Shared Function CanTrackActivity(ByVal HostFramework As ActFramework _
                                        , ByVal cActivityType As Act.Framework.Activities.ActivityType, ByVal dsTypesProjects As DataSet) As Boolean
        Try

            ' Without both extended tables no activity type can be tracked.
            If GetCustomEntityDescriptor(HostFramework, ACTData.GALLANEX_EXTENDED_ACTIVITY) Is Nothing Or GetCustomEntityDescriptor(HostFramework, ACTData.GALLANEX_RELATION_ENTITY_NAME) Is Nothing Then
                'ExtendedCustomTables does not exist
                Return False
            End If

            ' This stays False unless a matching row sets it.
            Dim fResult As Boolean = False

            For Each Row As DataRow In dsTypesProjects.Tables(0).Rows
                ' Matching ignores case and compares Column2 with the activity type name. The
                ' first matching row decides the result.
                If Row.Item("Column2").ToString.ToUpper = cActivityType.Name.ToString.ToUpper Then
                    ' A DBNull in isEnabled makes CBool throw. The error is logged and the
                    ' function returns False.
                    fResult = CBool(Row.Item("isEnabled"))
                    Exit For
                End If
            Next

            Return fResult

        Catch ex As Exception
            LogError.Write(ex, "CanTrackActivities")
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Makes sure an activity is linked to a project, asking the user to pick one when it is not.
    ''' The result is True when a link already existed or was just created. It is False when the
    ''' picker was cancelled or aborted, or when the new link could not be read back. Exceptions are
    ''' not caught here.
    ''' </summary>
    Public Shared Function TrackActivityIntoProject(ByVal HostApplication As Object, ByVal HostFramework As ActFramework _
                                        , ByVal EntityDataMode As GallanexEnumorators.EntityDataMode _
                                        , ByVal Activity As Activity _
                                        , ByVal EntityManagerProject As CustomSubEntityManager(Of CustomSubEntityGallanex) _
                                        , ByVal Preferences As Preferences_Impact) As Boolean
        ' The lookup always uses PushNew and passes no project, whatever EntityDataMode was given.
        ' The picker is shown only when the activity has no link yet.
        Dim drowRelation As DataRow = getActivityAttachedToProject(HostFramework, GallanexEnumorators.EntityDataMode.PushNew, Activity, Nothing, Nothing)

        If drowRelation Is Nothing Then
            ' The picker opens on the project table type with the project entity's name, so
            ' EntityManagerProject must not be Nothing.
            Dim frmEntityPicker As New Views.frmEntityPicker(HostApplication, HostFramework, ACTData.ACTTableName.TBL_PROJECT, EntityManagerProject.ManagedEntity.Name, Nothing)
            Dim frmEntityPickerDialogResult As DialogResult = frmEntityPicker.ShowDialog

            If frmEntityPickerDialogResult = DialogResult.OK Then
                ' Only the first selected entity is linked to the activity.
                drowRelation = setActivityAttachedToProject(HostFramework, EntityDataMode, Activity, frmEntityPicker.SelectedEntityList(0).ID, EntityManagerProject.ManagedEntity.Name)
            ElseIf frmEntityPickerDialogResult = DialogResult.Abort Then
                MessageBox.Show("Not implemented at this time.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            frmEntityPicker.Dispose()
        End If
        ' This is True both for a link that already existed and for one created through the
        ' picker.
        Return drowRelation IsNot Nothing
    End Function

    Public Shared Function UpdateActivityExtendedFields(ByVal HostFramework As ActFramework, ByVal Activity As Activity) As Boolean

        Return Nothing

    End Function

    Public Shared Function UpdateActivitiesProjectTotals(ByVal HostFramework As ActFramework, ByVal Activity As Activity) As Boolean

        Return Nothing

    End Function

    ''' <summary>
    ''' Opens an edit form for a sub-entity record through SubEntityItemEdit, using the manager
    ''' found by EntityManagerName and the given view and tab modes, with no layout file name.
    ''' </summary>
    Public Shared Sub OpenEntity(ByVal HostApplication As Object, ByVal HostFramework As ActFramework _
                                  , ByVal SubEntity As CustomSubEntityGallanex _
                                  , ByVal EntityManagerName As String _
                                  , ByVal EntityViewMode As GallanexEnumorators.EntityViewMode _
                                  , ByVal EntityTabMode As GallanexEnumorators.EntityTabMode)
        Try
            ' The manager is fetched before the Nothing check, so a bad EntityManagerName can fail
            ' even when no form would open; the Catch logs it.
            Dim EntityManagerSubEntity As CustomSubEntityManager(Of CustomSubEntityGallanex) = GetEntityManager(HostFramework, EntityManagerName)
            ' A Nothing entity opens no form. Errors are logged instead of being raised to the UI.
            If SubEntity IsNot Nothing Then
                SubEntityItemEdit(HostApplication, HostFramework, EntityViewMode, EntityTabMode, SubEntity, Nothing, EntityManagerSubEntity)
            End If
        Catch ex As Exception
            LogError.Write(ex, "OpenEntity")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the project record that an activity is linked to, using the default layout.
    ''' </summary>
    Public Shared Sub OpenParent(ByVal HostApplication As Object, ByVal HostFramework As ActFramework, ByVal EntityManagerProject As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal Activity As Activity, ByVal EntityViewMode As GallanexEnumorators.EntityViewMode, ByVal EntityTabMode As GallanexEnumorators.EntityTabMode)
        ' An empty layout name is passed when the caller gives none.
        OpenParent(HostApplication, HostFramework, EntityManagerProject, Activity, EntityViewMode, EntityTabMode, String.Empty)
    End Sub

    ''' <summary>
    ''' Opens the project an activity is linked to in the edit form, optionally with a layout file.
    ''' The project is found through getProjectSubEntity. An unlinked activity or a missing manager
    ''' opens nothing, and errors are logged rather than raised.
    ''' </summary>
    Public Shared Sub OpenParent(ByVal HostApplication As Object, ByVal HostFramework As ActFramework, ByVal EntityManagerProject As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal Activity As Activity, ByVal EntityViewMode As GallanexEnumorators.EntityViewMode, ByVal EntityTabMode As GallanexEnumorators.EntityTabMode, ByVal LayoutFileName As String)
        Try

            Dim errMessage As String = String.Empty
            Dim cMessage As String = String.Empty

            ' PushNew is used here regardless of the caller's mode.
            Dim SubEntityProject As CustomSubEntityGallanex = getProjectSubEntity(HostApplication, HostFramework, GallanexEnumorators.EntityDataMode.PushNew, EntityManagerProject, Activity)

            If SubEntityProject IsNot Nothing Then
                ' The layout file name is passed through unchanged; the short overload sends an
                ' empty string.
                SubEntityItemEdit(HostApplication, HostFramework, EntityViewMode, EntityTabMode, SubEntityProject, Nothing, EntityManagerProject, LayoutFileName)
            End If

        Catch ex As Exception
            LogError.Write(ex, "OpenParent")
        End Try
    End Sub

    ''' <summary>
    ''' Returns the project record an activity is linked to, or Nothing. It first checks the link
    ''' with isActivityAttachedToProject and then loads the record with
    ''' getProjectActitityIsAttachedTo, so the relation table is queried twice.
    ''' </summary>
    Public Shared Function getProjectSubEntity(ByRef HostApplication As Act.UI.ActApplication, ByVal HostFramework As ActFramework _
                                    , ByVal EntityDataMode As GallanexEnumorators.EntityDataMode _
                                    , ByVal EntityManagerProject As CustomSubEntityManager(Of CustomSubEntityGallanex) _
                                    , ByVal Activity As Activity) As CustomSubEntityGallanex

        Try
            ' AndAlso skips the relation lookup when there is no project manager. Both that case
            ' and an unlinked activity return Nothing.
            If (EntityManagerProject IsNot Nothing) AndAlso (isActivityAttachedToProject(HostApplication, HostFramework, EntityDataMode, Activity, EntityManagerProject)) Then
                ' Only the activity ID and the project manager go on; the record comes from the
                ' ParentEntityID of the link found with this activity as child.
                Return getProjectActitityIsAttachedTo(HostFramework, EntityDataMode, Activity.ActivityId, EntityManagerProject)
            End If
            Return Nothing
        Catch ex As Exception
            ' After an exception the error is logged and the result is Nothing.
            LogError.Write(ex, "getProjectSubEntity")
        End Try
    End Function

    ''' <summary>
    ''' Links an activity to a project given as Guid text and an entity name. It calls
    ''' setActivityAttachedToProject, which creates the relation row when it is missing.
    ''' </summary>
    Public Shared Function setProjectSubEntity(ByVal HostFramework As ActFramework _
                                    , ByVal EntityDataMode As GallanexEnumorators.EntityDataMode _
                                    , ByVal Activity As Activity _
                                    , ByVal ParentEntityID As String _
                                    , ByVal ParentEntityName As String) As CustomSubEntityGallanex
        Try
            ' ParentEntityID must be in a Guid text format. Otherwise the parse throws, and the
            ' error is logged under the tag "getProjectSubEntity".
            setActivityAttachedToProject(HostFramework, EntityDataMode, Activity, New System.Guid(ParentEntityID.ToString), ParentEntityName)
            ' Only the side effect of linking matters; the result is Nothing on both paths.
            Return Nothing
        Catch ex As Exception
            LogError.Write(ex, "getProjectSubEntity")
        End Try
    End Function
End Class
