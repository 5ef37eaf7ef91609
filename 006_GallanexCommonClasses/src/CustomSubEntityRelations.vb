' Maintains the relation and extended tables that link activities to project records and to
' one-to-one extension records, and rolls activity figures up into a project record. The relation
' table stores each link as four text fields: ParentEntityID, ParentEntityName, ChildEntityID and
' ChildEntityName. GetRelationRow reads a link through the data layer and can create one through
' CreateRelationRow. Project links store the activity as the child, while extended-activity links
' store the activity as the parent and the extension record as the child, so every attach, find
' and delete method works on one of these two shapes. The totals methods add up counts, durations
' and extended values for a project's activities in local accumulators, write only the fields
' named in preferences, and save the project once.
Imports System.IO
Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.Framework.Contacts
Imports Act.Framework.CustomEntities
Imports Act.Framework.MutableEntities
Imports Act.Shared.Collections
Imports Act.UI
Imports Gallanex.Common.Classes.CustomControls.AttachedToActivity
Imports Gallanex.Common.Classes.ExceptionCustom
Imports Gallanex.Common.Classes.Objects
Imports Gallanex.Common.Data
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Views

Imports System.Reflection

''' <summary>
''' Every member is Shared, so the class keeps no state between calls. Callers pass the framework
''' and the entity managers each time.
''' </summary>
Public Class CustomSubEntityRelations


    ''' <summary>
    ''' Creates the relation custom table when it is missing. It returns True when the table already
    ''' existed or was just built. The columns come from the "Schema" table of
    ''' DataSchema.CreateDataSetforSchema, and the parent entity value passed is 1. Any exception is
    ''' logged and returns False, which lets ExtendedCustomTablesInstalled stop its install at this
    ''' step.
    ''' </summary>
    Public Shared Function addRelationTable(ByVal HostFramework As ActFramework) As Boolean
        Try
            Dim newTableName As String = ACTData.GALLANEX_RELATION_ENTITY_NAME
            Dim newTableDisplayName As String = ACTData.GALLANEX_RELATION_ENTITY_NAME
            Dim newTableDescription As String = "Relation table for Gallanex Add-ons"
            Dim newEntityDescriptor As CustomEntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, newTableName)
            Dim entityManagerProject As CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing

            ' The existence check makes repeated calls harmless: once the table exists, each call
            ' returns True at once and never tries to build the table again.
            If CustomSubEntity.GetCustomEntityDescriptor(HostFramework, newTableName) IsNot Nothing Then
                Return True
            End If

            ' The current cursor is saved first so that it can be put back after NewSubEntity
            ' finishes. The wait cursor is shown while the table is built.
            Dim currentCursor As Cursor = Cursor.Current
            Cursor.Current = Cursors.WaitCursor
            Dim dts As DataSet

            dts = DataSchema.CreateDataSetforSchema()

            newEntityDescriptor = CustomSubEntity.NewSubEntity(HostFramework, newTableName, _
                                    newTableDisplayName, CType(1, ParentEntity), _
                                    True, newTableDescription, dts.Tables("Schema"))

            Cursor.Current = currentCursor

            Return True
        Catch ex As Exception
            LogError.Write(ex, "addRelationTable")
        End Try


        Return False

    End Function

    ''' <summary>
    ''' Follows the same create-if-missing pattern as addRelationTable, with two differences. The
    ''' columns come from a named template read by DataSchema.PopulateDataSetfromTemplate with the
    ''' "ACTIVITY " prefix, and the parent entity value depends on the host version. It returns True
    ''' when the table exists afterwards and False after a logged exception.
    ''' </summary>
    Public Shared Function addExtendedActivityTable(ByVal HostFramework As ActFramework) As Boolean
        Try
            Dim newTableName As String = ACTData.GALLANEX_EXTENDED_ACTIVITY
            Dim newTableDisplayName As String = ACTData.GALLANEX_EXTENDED_ACTIVITY
            Dim newTableDescription As String = "Extended one-to-one table for activites"
            Dim newEntityDescriptor As CustomEntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, newTableName)
            Dim entityManagerProject As CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing

            If CustomSubEntity.GetCustomEntityDescriptor(HostFramework, newTableName) IsNot Nothing Then
                Return True
            End If


            Dim currentCursor As Cursor = Cursor.Current
            Cursor.Current = Cursors.WaitCursor
            Dim dts As DataSet

            dts = DataSchema.CreateDataSetforSchema()


            ' The DataSet handed to NewSubEntity is the one filled from the named template, so
            ' that template decides the columns of the extended activity table.
            dts = DataSchema.PopulateDataSetfromTemplate(HostFramework, "Gallanex Extened Activities fields", "ACTIVITY ")


            Dim activityParentEntity As ParentEntity
            activityParentEntity = 0

            If Assembly.GetEntryAssembly.GetName().Version > New Version(12, 0, 0, 0) Then
                activityParentEntity = CType(15, ParentEntity)
            Else
                activityParentEntity = CType(7, ParentEntity)
            End If

            newEntityDescriptor = CustomSubEntity.NewSubEntity(HostFramework, newTableName, _
                                    newTableDisplayName, activityParentEntity, _
                                    True, newTableDescription, dts.Tables("Schema"))

            Cursor.Current = currentCursor

            Return True
        Catch ex As Exception
            LogError.Write(ex, "addExtendedActivityTable")
        End Try

        Return False

    End Function

    ''' <summary>
    ''' Creates the extended opportunity table when it is missing. It uses the blank schema from
    ''' CreateDataSetforSchema and the fixed parent entity value 7. An existing table returns True
    ''' at once, and a logged exception returns False.
    ''' </summary>
    Public Shared Function addExtendedOpportunityTable(ByVal HostFramework As ActFramework) As Boolean
        Try
            Dim newTableName As String = ACTData.GALLANEX_EXTENDED_OPPORTUNITY
            Dim newTableDisplayName As String = ACTData.GALLANEX_EXTENDED_OPPORTUNITY
            Dim newTableDescription As String = "Extended one-to-one table for opportunities"
            Dim newEntityDescriptor As CustomEntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, newTableName)
            Dim entityManagerProject As CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing

            If CustomSubEntity.GetCustomEntityDescriptor(HostFramework, newTableName) IsNot Nothing Then
                Return True
            End If

            Dim currentCursor As Cursor = Cursor.Current
            Cursor.Current = Cursors.WaitCursor
            Dim dts As DataSet

            dts = DataSchema.CreateDataSetforSchema()

            newEntityDescriptor = CustomSubEntity.NewSubEntity(HostFramework, newTableName, _
                                    newTableDisplayName, CType(7, ParentEntity), _
                                    True, newTableDescription, dts.Tables("Schema"))

            Cursor.Current = currentCursor

            Return True
        Catch ex As Exception
            LogError.Write(ex, "addExtendedOpportunityTable")
        End Try


        Return False

    End Function

    ''' <summary>
    ''' Finds the relation row that matches the given parent and child ids and names through
    ''' Data.SQL.GetRelationEntityDataRow. When AddIfNotFound is True and nothing matched, it
    ''' creates the link and reads it again. The returned DataRow always comes from the data layer,
    ''' not from the entity that was created. A Nothing manager, a failed lookup or a failed
    ''' creation all end in Nothing, and any exception is logged.
    ''' </summary>
    Public Shared Function GetRelationRow(ByVal HostFramework As ActFramework, ByVal EntityDataMode As GallanexEnumorators.EntityDataMode, _
                                    ByVal EntityManager As CustomSubEntityManager(Of _
                                      CustomSubEntityGallanex), ByVal ParentEntityID As Guid, _
                                      ByVal ParentEntityName As String, ByVal ChildEntityID As Guid, _
                                      ByVal ChildEntityName As String, ByVal AddIfNotFound As Boolean) As DataRow

        Try
            ' Without a relation manager nothing can be read or written, so control skips to the
            ' final Return Nothing.
            If Not EntityManager Is Nothing Then

                Dim whereClause As String = String.Empty
                If ChildEntityID.ToString = "00000000-0000-0000-0000-000000000000" Then
                    ChildEntityID = Nothing
                End If

                GetRelationRow = Data.SQL.GetRelationEntityDataRow(HostFramework, EntityDataMode, EntityManager, ParentEntityID, ParentEntityName, ChildEntityID, ChildEntityName, Nothing)

                ' The read, create, read-again order means the caller gets the same DataRow shape
                ' whether or not the link already existed. If the creation throws, the Catch below
                ' logs the error and the method returns Nothing rather than a partly built link.
                If AddIfNotFound And GetRelationRow Is Nothing Then
                    CreateRelationRow(HostFramework, EntityManager, ParentEntityID, ParentEntityName, ChildEntityID, ChildEntityName)
                    GetRelationRow = Data.SQL.GetRelationEntityDataRow(HostFramework, EntityDataMode, EntityManager, ParentEntityID, ParentEntityName, ChildEntityID, ChildEntityName, Nothing)
                End If

                Return GetRelationRow

            End If
        Catch ex As Exception
            LogError.Write(ex, "GetRelationRow")
        End Try

        Return Nothing

    End Function

    ''' <summary>
    ''' Adds one relation record owned by the current user's contact record and fills its four link
    ''' fields as text. Both ids are stored as Guid strings and both names as given. Update then
    ''' saves the record, and the saved entity is returned. Any failure reaches the caller,
    ''' including an alias missing from the passed manager.
    ''' </summary>
    Public Shared Function CreateRelationRow(ByVal HostFramework As ActFramework, ByVal EntityManager As CustomSubEntityManager(Of _
                                     CustomSubEntityGallanex), ByVal ParentEntityID As Guid, ByVal strParentEntityName As String, _
                                     ByVal ChildEntityID As Guid, ByVal ChildEntityName As String) As CustomSubEntityGallanex
        Try

            ' SubEntityItemAdd receives the user's own contact record wrapped as a contact list.
            ' Every relation record is therefore attached to that one contact, whichever activity
            ' or project it links.
            CreateRelationRow = CustomSubEntity.SubEntityItemAdd(HostFramework, _
                                    ACTData.GALLANEX_RELATION_ENTITY_NAME, _
                                    HostFramework.Contacts.GetContactAsContactList(Contacts.GetMyRecord(HostFramework)), _
                                    Nothing, Nothing)

            ' The field descriptors are looked up by alias on the passed manager, so that manager
            ' must manage the relation table. If an alias is not found, the CType result is
            ' Nothing and calling SetValue on it raises an exception.
            CType(CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", EntityManager), _
                         MutableEntityFieldDescriptor).SetValue(CreateRelationRow, ParentEntityID.ToString)
            CType(CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", EntityManager), _
                        MutableEntityFieldDescriptor).SetValue(CreateRelationRow, strParentEntityName.ToString)

            CType(CustomSubEntity.GetFieldDescriptorByAlias("ChildEntityID", EntityManager), _
                        MutableEntityFieldDescriptor).SetValue(CreateRelationRow, ChildEntityID.ToString)
            CType(CustomSubEntity.GetFieldDescriptorByAlias("ChildEntityName", EntityManager), _
                        MutableEntityFieldDescriptor).SetValue(CreateRelationRow, ChildEntityName.ToString)

            ' Update persists the four link values set above. DeleteRelationRow and the data layer
            ' lookups can find the record only after it has been saved.
            CreateRelationRow.Update()

            Return CreateRelationRow
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Removes an activity's project link. It looks for relation records whose ChildEntityID equals
    ''' the activity id and deletes the first one. It returns True when a record was deleted and
    ''' False when none matched, and exceptions reach the caller. Extended-activity links store the
    ''' activity id in ParentEntityID, so this filter never selects them.
    ''' </summary>
    Public Shared Function DeleteRelationRow(ByVal HostFramework As ActFramework, ByVal EntityDataMode As GallanexEnumorators.EntityDataMode, _
                                             ByVal Activity As Activity) As Boolean


        Try
            Dim entityManagerRelations As CustomSubEntityManager( _
                                               Of CustomSubEntityGallanex) = _
                                                             CustomSubEntity.GetEntityManager(HostFramework, ACTData.GALLANEX_RELATION_ENTITY_NAME)

            ' The one criterion compares ChildEntityID with the activity id as text, the same form
            ' CreateRelationRow writes.
            Dim filters(0) As IFilterCriteria
            filters(0) = CustomSubEntity.FilterCriteria(entityManagerRelations, "ChildEntityID", ComparisonFilterCriteria.Operation.EqualTo, Activity.ActivityId.ToString)

            Dim customSubEntityList As CustomEntityList(Of CustomSubEntityGallanex) = Nothing
            customSubEntityList = CustomSubEntity.GetEntityList(entityManagerRelations, Nothing, filters)

            ' Only element 0 is deleted. If several records name the same child, the others stay,
            ' and each later call removes the next one.
            If customSubEntityList.Count <> 0 Then
                entityManagerRelations.DeleteCustomEntity(customSubEntityList(0))
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    Public Shared Function EditRelationRow() As DataRow

    End Function

    ''' <summary>
    ''' Recomputes the roll-up fields of one project record from the given activities and saves the
    ''' project once at the end. The fields to write come from the preference
    ''' "SubEntity.ActivityFields.ToCalculateUp.Default.&lt;project table&gt;", with per-field
    ''' ACTIVE, DURATIONTYPE and ACTIVITYTYPES settings. It returns False when the activity list is
    ''' Nothing, the project is Nothing or a requested fixed field is missing. It returns True
    ''' without writing anything when the list or the preference is empty. Exceptions reach the
    ''' caller.
    ''' </summary>
    Public Shared Function UpdateActivitiesProjectTotals(ByVal HostFramework As ActFramework, ByVal EntityDataMode As GallanexEnumorators.EntityDataMode, _
                                            ByVal ActivityList As ActivityList, _
                                             ByVal ProjectSubEntityGallanex As CustomSubEntityGallanex, _
                                               ByVal EntityManagerProject As CustomSubEntityManager(Of _
                                          CustomSubEntityGallanex), ByVal EntityManagerExtended As CustomSubEntityManager(Of _
                                                  CustomSubEntityGallanex), ByVal EntityManagerRelation As CustomSubEntityManager(Of CustomSubEntityGallanex), _
                                          ByVal CalcIncrements As CalcIncrements, Preferences As Preferences_Impact) As Boolean

        Try
            ' The function name also serves as the result variable. Each missing fixed field below
            ' sets it to False, but the remaining fields are still written and saved.
            UpdateActivitiesProjectTotals = True

            If ActivityList Is Nothing Then
                Return False
            End If

            ' An empty activity list returns True before any field is touched, so the stored
            ' project totals keep their values rather than being reset to zero.
            If ActivityList.Count = 0 Then
                Return True
            End If

            If Not ProjectSubEntityGallanex Is Nothing Then
                ' The preference holds bracketed field names separated by semicolons, for example
                ' "[Activities Count];[Hours Spent];". An empty value or a lone ";" means there is
                ' nothing to calculate, which counts as success.
                Dim strFieldsToUpdate As String = Preferences.GetValue("SubEntity.ActivityFields.ToCalculateUp.Default." & EntityManagerProject.ManagedEntity.Name)
                If strFieldsToUpdate = String.Empty Or strFieldsToUpdate = ";" Then
                    Return True
                End If

                ' The first pass counts the listed fields whose ACTIVE preference is exactly
                ' "TRUE" so that the ObjectNamed array can be sized. Brackets are removed before
                ' the key is built, so "[Hours Spent]" is read from
                ' "...ToCalculateUp.<table>.Hours Spent.ACTIVE". The empty piece left by a
                ' trailing ";" is skipped.
                Dim intFieldCount As Integer = 0
                For Each field As String In strFieldsToUpdate.Split(CChar(";"))
                    If field <> String.Empty Then
                        If Preferences.GetValue("SubEntity.ActivityFields.ToCalculateUp." & _
                                                           EntityManagerProject.ManagedEntity.Name & "." & _
                                                           field.Replace("[", "").Replace("]", "") & _
                                                           ".ACTIVE") = "TRUE" Then
                            intFieldCount += 1
                        End If
                    End If
                Next

                ' VB array bounds are upper bounds, so this array has intFieldCount + 1 slots: two
                ' active fields give three slots. Slots the second pass leaves unfilled stay
                ' Nothing, and every later loop skips Nothing entries.
                Dim ObjectNamed(intFieldCount) As ObjectNamed
                Dim intIncrement As Integer = 0

                ' The second pass fills the array with accumulators that start at 0. A field whose
                ' DURATIONTYPE is "1" is kept only if its name resolves in both the project table
                ' and the extended activity table, because its value is later read from the
                ' extended record. Every other active field is kept without that check.
                For Each field As String In strFieldsToUpdate.Split(CChar(";"))
                    If field <> String.Empty Then
                        field = field.Replace("[", "").Replace("]", "")
                        If Preferences.GetValue("SubEntity.ActivityFields.ToCalculateUp." & _
                                           EntityManagerProject.ManagedEntity.Name & "." & field & ".ACTIVE") = "TRUE" Then


                            If Preferences.GetValue("SubEntity.ActivityFields.ToCalculateUp." & _
                                                           EntityManagerProject.ManagedEntity.Name & "." & _
                                                           field & _
                                                           ".DURATIONTYPE") = "1" Then


                                Dim Field2 As MutableEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(field, EntityManagerProject)
                                Dim Field2ActivityExtended As MutableEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(field, EntityManagerExtended)

                                If Not Field2 Is Nothing And Not Field2ActivityExtended Is Nothing Then
                                    ObjectNamed(intIncrement) = New ObjectNamed(0, field)
                                    intIncrement += 1
                                End If
                            Else
                                ObjectNamed(intIncrement) = New ObjectNamed(0, field)
                                intIncrement += 1
                            End If

                        End If
                    End If

                Next

                ' Accumulators for the fixed fields, each split into open and cleared activities.
                ' intCalc1 counts activities, xCalc1 sums durations in the chosen unit, intCalc2
                ' sums the billable increment, and xCalc2 counts activities a second time as an
                ' Integer.
                Dim intCalc1Open As Integer = 0
                Dim intCalc1Closed As Integer = 0

                Dim xCalc1Open As Decimal = 0
                Dim xCalc1Closed As Decimal = 0

                Dim intCalc2Open As Decimal = 0
                Dim intCalc2Closed As Decimal = 0

                Dim xCalc2Open As Integer = 0
                Dim xCalc2Closed As Integer = 0

                ' Stays at DateTime's default value until the first open activity is seen.
                ' Comparing it with Nothing compares it with that default.
                Dim datActivitiesNextDate As DateTime

                For Each objActivity As Activity In ActivityList

                    Dim activityExtendedValue As Decimal = 0
                    ' The billable increment is read once per activity from its extended record.
                    ' When the field or the record is missing, the call returns Nothing and CDec
                    ' turns that into 0, so such an activity adds nothing to the billable sums.
                    activityExtendedValue = CDec(getActivityExtendedValue(HostFramework, EntityDataMode, "Activity Billable Increment", objActivity, EntityManagerExtended, EntityManagerRelation))
                    ' A custom field only counts activities whose type name equals the field's
                    ' ACTIVITYTYPES preference, ignoring case. The whole preference value is
                    ' compared with one type name, so the preference selects a single type.
                    For Each objCustomSubEntity2 As ObjectNamed In ObjectNamed
                        If Not objCustomSubEntity2 Is Nothing Then
                            If Preferences.GetValue("SubEntity.ActivityFields.ToCalculateUp." & _
                                                           EntityManagerProject.ManagedEntity.Name & "." & _
                                                           objCustomSubEntity2.Name & ".ACTIVITYTYPES").ToString.ToUpper = objActivity.TypeName.ToString.ToUpper Then
                                ' With DURATIONTYPE "1", the same-named value from the activity's
                                ' extended record is added. Otherwise the activity's own duration
                                ' is added: in hours when the database's
                                ' ActivityTracking.Calculate.Hours preference is "TRUE", and in
                                ' minutes when it is not. A duration value of 36,000,000,000 adds
                                ' 1 in hours or 60 in minutes.
                                If Preferences.GetValue("SubEntity.ActivityFields.ToCalculateUp." & _
                                                           EntityManagerProject.ManagedEntity.Name & "." & _
                                                           objCustomSubEntity2.Name & ".DURATIONTYPE") = "1" Then
                                    objCustomSubEntity2.Value += getActivityExtendedValue(HostFramework, EntityDataMode, objCustomSubEntity2.Name, objActivity, EntityManagerExtended, EntityManagerRelation)

                                Else
                                    If Preferences.GetValue(HostFramework.CurrentDatabase & ".ActivityTracking.Calculate.Hours") = "TRUE" Then

                                        objCustomSubEntity2.Value += objActivity.DurationValue / 10000000 / 60 / 60
                                    Else
                                        objCustomSubEntity2.Value += objActivity.DurationValue / 10000000 / 60
                                    End If
                                End If

                            End If
                        End If
                    Next

                    ' Cleared activities feed the closed accumulators and all other activities
                    ' feed the open ones. intCalc1 and xCalc2 both go up by one for every
                    ' activity, so the billable counts always equal the activity counts.
                    If objActivity.IsCleared Then
                        intCalc1Closed += 1
                        ' CalcIncrements picks the unit by repeated division. For a duration value
                        ' of 36,000,000,000, Minutes adds 60, Hours adds 1, WorkDay (hours divided
                        ' by 8) adds 0.125 and Days adds about 0.0417. A CalcIncrements value that
                        ' matches no Case adds nothing.
                        Select Case CalcIncrements
                            Case CustomControls.AttachedToActivity.CalcIncrements.Minutes
                                xCalc1Closed += objActivity.DurationValue / 10000000 / 60
                            Case CustomControls.AttachedToActivity.CalcIncrements.Hours
                                xCalc1Closed += objActivity.DurationValue / 10000000 / 60 / 60
                            Case CustomControls.AttachedToActivity.CalcIncrements.WorkDay
                                xCalc1Closed += objActivity.DurationValue / 10000000 / 60 / 60 / 8
                            Case CustomControls.AttachedToActivity.CalcIncrements.Days
                                xCalc1Closed += objActivity.DurationValue / 10000000 / 60 / 60 / 24

                        End Select

                        intCalc2Closed += activityExtendedValue
                        xCalc2Closed += 1

                    Else

                        intCalc1Open += 1
                        Select Case CalcIncrements
                            Case CustomControls.AttachedToActivity.CalcIncrements.Minutes
                                xCalc1Open += objActivity.DurationValue / 10000000 / 60
                            Case CustomControls.AttachedToActivity.CalcIncrements.Hours
                                xCalc1Open += objActivity.DurationValue / 10000000 / 60 / 60
                            Case CustomControls.AttachedToActivity.CalcIncrements.WorkDay
                                xCalc1Open += objActivity.DurationValue / 10000000 / 60 / 60 / 8
                            Case CustomControls.AttachedToActivity.CalcIncrements.Days
                                xCalc1Open += objActivity.DurationValue / 10000000 / 60 / 60 / 24

                        End Select

                        ' The next date is the earliest StartTime among open activities only. The
                        ' first open activity sets it, and a later one replaces it only if it
                        ' starts earlier. Cleared activities never affect it.
                        If datActivitiesNextDate = Nothing Then
                            datActivitiesNextDate = objActivity.StartTime
                        End If

                        If objActivity.StartTime < datActivitiesNextDate Then
                            datActivitiesNextDate = objActivity.StartTime
                        End If
                        intCalc2Open += activityExtendedValue
                        xCalc2Open += 1
                    End If

                Next


                ' Custom accumulators are written according to the field's type. Decimal and
                ' Currency fields receive the Decimal value, Integer fields receive CInt of it,
                ' and fields of any other type are left unchanged. These writes run before the
                ' fixed fields, so a name that is both ACTIVE and fixed ends up holding the fixed
                ' value.
                For Each objObjectNamed As ObjectNamed In ObjectNamed
                    If Not objObjectNamed Is Nothing Then
                        Dim field As MutableEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(objObjectNamed.Name, EntityManagerProject)
                        If Not field Is Nothing Then

                            Select Case field.ACTFieldType
                                Case Database.FieldDataType.Decimal
                                    field.SetValue(ProjectSubEntityGallanex, CDec(objObjectNamed.Value))
                                Case Database.FieldDataType.Currency
                                    field.SetValue(ProjectSubEntityGallanex, CDec(objObjectNamed.Value))
                                Case Database.FieldDataType.Integer
                                    field.SetValue(ProjectSubEntityGallanex, CInt(objObjectNamed.Value))
                            End Select
                        End If
                    End If
                Next

                ' A fixed field is written when its bracketed name appears anywhere in the list,
                ' whatever its ACTIVE setting. The brackets stop "[Activities Count]" from
                ' matching inside "[Activities Count Open]".
                If strFieldsToUpdate.Contains("[Activities Count]") Then
                    Dim field As MutableEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("Activities Count", EntityManagerProject)
                    If Not field Is Nothing Then
                        field.SetValue(ProjectSubEntityGallanex, intCalc1Closed + intCalc1Open)
                    Else
                        UpdateActivitiesProjectTotals = False
                    End If
                End If

                If strFieldsToUpdate.Contains("[Activities Count Open]") Then
                    Dim field As MutableEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("Activities Count Open", EntityManagerProject)
                    If Not field Is Nothing Then
                        field.SetValue(ProjectSubEntityGallanex, intCalc1Open)
                    Else
                        UpdateActivitiesProjectTotals = False
                    End If
                End If

                If strFieldsToUpdate.Contains("[Activities Count Closed]") Then
                    Dim field As MutableEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("Activities Count Closed", EntityManagerProject)
                    If Not field Is Nothing Then
                        field.SetValue(ProjectSubEntityGallanex, intCalc1Closed)
                    Else
                        UpdateActivitiesProjectTotals = False
                    End If
                End If

                ' The percentage is stored as a fraction: 3 open and 1 cleared give 1 / 4 = 0.25.
                ' When either side is 0 the division is skipped. With no open activities, closed
                ' equals the total and 1 is written; otherwise 0 is written.
                If strFieldsToUpdate.Contains("[Activities Count Percentage]") Then
                    Dim field As MutableEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("Activities Count Percentage", EntityManagerProject)
                    If Not field Is Nothing Then
                        If intCalc1Open <> 0 And intCalc1Closed <> 0 Then
                            field.SetValue(ProjectSubEntityGallanex, CDec(intCalc1Closed / (intCalc1Closed + intCalc1Open)))
                        Else
                            If intCalc1Closed = intCalc1Closed + intCalc1Open Then
                                field.SetValue(ProjectSubEntityGallanex, 1D)
                            Else
                                field.SetValue(ProjectSubEntityGallanex, 0D)
                            End If
                        End If
                    Else
                        UpdateActivitiesProjectTotals = False
                    End If
                End If

                ' DBNull is written when no open activity was seen, which clears any earlier date
                ' stored in the field.
                If strFieldsToUpdate.Contains("[Activities Next Date]") Then
                    Dim field As MutableEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("Activities Next Date", EntityManagerProject)
                    If Not field Is Nothing Then
                        If datActivitiesNextDate = Nothing Then
                            field.SetValue(ProjectSubEntityGallanex, DBNull.Value)
                        Else
                            field.SetValue(ProjectSubEntityGallanex, datActivitiesNextDate)
                        End If
                    Else
                        UpdateActivitiesProjectTotals = False
                    End If
                End If


                ' Duration fields follow the field's type. A Decimal field gets the exact sum. An
                ' Integer field gets each half rounded by CInt before they are added, using
                ' banker's rounding, so 0.5 open and 0.5 closed store 0 rather than 1. Fields of
                ' other types are not written, and the result is not set to False for them.
                If strFieldsToUpdate.Contains("[Activities Duration]") Then
                    Dim field As MutableEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("Activities Duration", EntityManagerProject)
                    If Not field Is Nothing Then
                        Select Case field.ACTFieldType
                            Case Database.FieldDataType.Decimal
                                field.SetValue(ProjectSubEntityGallanex, xCalc1Open + xCalc1Closed)
                            Case Database.FieldDataType.Integer
                                field.SetValue(ProjectSubEntityGallanex, CInt(xCalc1Open) + CInt(xCalc1Closed))
                        End Select
                    Else
                        UpdateActivitiesProjectTotals = False
                    End If
                End If

                If strFieldsToUpdate.Contains("[Activities Duration Open]") Then
                    Dim field As MutableEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("Activities Duration Open", EntityManagerProject)
                    If Not field Is Nothing Then
                        Select Case field.ACTFieldType
                            Case Database.FieldDataType.Decimal
                                field.SetValue(ProjectSubEntityGallanex, xCalc1Open)
                            Case Database.FieldDataType.Integer
                                field.SetValue(ProjectSubEntityGallanex, CInt(xCalc1Open))
                        End Select
                    Else
                        UpdateActivitiesProjectTotals = False
                    End If
                End If

                If strFieldsToUpdate.Contains("[Activities Duration Closed]") Then
                    Dim field As MutableEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("Activities Duration Closed", EntityManagerProject)
                    If Not field Is Nothing Then
                        Select Case field.ACTFieldType
                            Case Database.FieldDataType.Decimal
                                field.SetValue(ProjectSubEntityGallanex, xCalc1Closed)
                            Case Database.FieldDataType.Integer
                                field.SetValue(ProjectSubEntityGallanex, CInt(xCalc1Closed))
                        End Select
                    Else
                        UpdateActivitiesProjectTotals = False
                    End If
                End If

                ' The same fraction rule applies to durations: 1.5 hours open and 4.5 hours closed
                ' give 4.5 / 6 = 0.75.
                If strFieldsToUpdate.Contains("[Activities Duration Percentage]") Then
                    Dim field As MutableEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("Activities Duration Percentage", EntityManagerProject)
                    If Not field Is Nothing Then
                        If xCalc1Open <> 0 And xCalc1Closed <> 0 Then
                            field.SetValue(ProjectSubEntityGallanex, CDec(xCalc1Closed / (xCalc1Open + xCalc1Closed)))
                        Else
                            If xCalc1Closed = xCalc1Open + xCalc1Closed Then
                                field.SetValue(ProjectSubEntityGallanex, 1D)
                            Else
                                field.SetValue(ProjectSubEntityGallanex, 0D)
                            End If
                        End If
                    Else
                        UpdateActivitiesProjectTotals = False
                    End If
                End If


                ' The billable duration total is the sum of the open and closed accumulators: 2.5
                ' open and 4 closed write 6.5. The next two blocks write each part separately.
                If strFieldsToUpdate.Contains("[Activities Billable Duration]") Then
                    Dim field As MutableEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("Activities Billable Duration", EntityManagerProject)
                    If Not field Is Nothing Then
                        field.SetValue(ProjectSubEntityGallanex, intCalc2Open + intCalc2Closed)
                    Else
                        UpdateActivitiesProjectTotals = False
                    End If
                End If

                If strFieldsToUpdate.Contains("[Activities Billable Duration Open]") Then
                    Dim field As MutableEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("Activities Billable Duration Open", EntityManagerProject)
                    If Not field Is Nothing Then
                        field.SetValue(ProjectSubEntityGallanex, intCalc2Open)
                    Else
                        UpdateActivitiesProjectTotals = False
                    End If
                End If

                If strFieldsToUpdate.Contains("[Activities Billable Duration Closed]") Then
                    Dim field As MutableEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("Activities Billable Duration Closed", EntityManagerProject)
                    If Not field Is Nothing Then
                        field.SetValue(ProjectSubEntityGallanex, intCalc2Closed)
                    Else
                        UpdateActivitiesProjectTotals = False
                    End If
                End If

                ' For the billable percentage, 2 open and 6 closed give 6 / 8 = 0.75. When no
                ' billable amount is open, closed equals the total and 1 is written, and this
                ' includes the case where both are 0.
                If strFieldsToUpdate.Contains("[Activities Billable Duration Percentage]") Then
                    Dim field As MutableEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("Activities Billable Duration Percentage", EntityManagerProject)
                    If Not field Is Nothing Then
                        If intCalc2Open <> 0 And intCalc2Closed <> 0 Then
                            field.SetValue(ProjectSubEntityGallanex, CDec(intCalc2Closed / (intCalc2Open + intCalc2Closed)))
                        Else
                            If intCalc2Closed = intCalc2Open + intCalc2Closed Then
                                field.SetValue(ProjectSubEntityGallanex, 1D)
                            Else
                                field.SetValue(ProjectSubEntityGallanex, 0D)
                            End If
                        End If
                    Else
                        UpdateActivitiesProjectTotals = False
                    End If
                End If


                ' These are activity counts split by cleared state, not counts of activities that
                ' have a non-zero increment.
                If strFieldsToUpdate.Contains("[Activities Billable Count]") Then
                    Dim field As MutableEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("Activities Billable Count", EntityManagerProject)
                    If Not field Is Nothing Then
                        field.SetValue(ProjectSubEntityGallanex, xCalc2Open + xCalc2Closed)
                    Else
                        UpdateActivitiesProjectTotals = False
                    End If
                End If

                If strFieldsToUpdate.Contains("[Activities Billable Count Open]") Then
                    Dim field As MutableEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("Activities Billable Count Open", EntityManagerProject)
                    If Not field Is Nothing Then
                        field.SetValue(ProjectSubEntityGallanex, xCalc2Open)
                    Else
                        UpdateActivitiesProjectTotals = False
                    End If
                End If

                If strFieldsToUpdate.Contains("[Activities Billable Count Closed]") Then
                    Dim field As MutableEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("Activities Billable Count Closed", EntityManagerProject)
                    If Not field Is Nothing Then
                        field.SetValue(ProjectSubEntityGallanex, xCalc2Closed)
                    Else
                        UpdateActivitiesProjectTotals = False
                    End If
                End If

                ' The count percentage uses the same counts: 1 open and 3 cleared give 0.75.
                If strFieldsToUpdate.Contains("[Activities Billable Count Percentage]") Then
                    Dim field As MutableEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("Activities Billable Count Percentage", EntityManagerProject)
                    If Not field Is Nothing Then
                        If xCalc2Open <> 0 And xCalc2Closed <> 0 Then
                            field.SetValue(ProjectSubEntityGallanex, CDec(xCalc2Closed / (xCalc2Open + xCalc2Closed)))
                        Else
                            If xCalc2Closed = xCalc2Open + xCalc2Closed Then
                                field.SetValue(ProjectSubEntityGallanex, 1D)
                            Else
                                field.SetValue(ProjectSubEntityGallanex, 0D)
                            End If
                        End If
                    Else
                        UpdateActivitiesProjectTotals = False
                    End If
                End If


                ' One Update saves every field written above. If the save fails, the exception
                ' passes out through the Catch.
                ProjectSubEntityGallanex.Update()
                Return UpdateActivitiesProjectTotals
            End If
        Catch ex As Exception
            Throw ex
        End Try
        Return False

    End Function

    ''' <summary>
    ''' Recomputes the totals of the project that one activity is linked to, loading all of that
    ''' project's activities itself instead of taking a list. The project comes from the first
    ''' relation row that has the activity as child, unless the caller passes one. Fixed fields come
    ''' from the Default preference list as "Name;" entries, and custom fields come from the Custom
    ''' list. It returns False when the tables are missing, no link exists or the project cannot be
    ''' loaded, and exceptions reach the caller.
    ''' </summary>
    Public Shared Function xxxUpdateActivitiesProjectTotals(ByVal HostFramework As ActFramework, ByVal EntityDataMode As GallanexEnumorators.EntityDataMode, ByVal Activity As Activity, _
                                                       ByVal ProjectSubEntityGallanex As CustomSubEntityGallanex, ByVal cEntityManagerExtended As CustomSubEntityManager(Of _
                                                         CustomSubEntityGallanex), ByVal cEntityManagerRelation As CustomSubEntityManager(Of CustomSubEntityGallanex), _
                                                     ByVal CalcIncrements As CalcIncrements, Preferences As Preferences_Impact) As Boolean
        Try

            ' Without both the extended activity table and the relation table there is nothing to
            ' look up, so the method stops before calling the data layer.
            If Not ExtendedCustomTablesInstalled(HostFramework) Then
                Return False
            End If

            Dim entityManagerRelations As CustomSubEntityManager( _
                                            Of CustomSubEntityGallanex) = CustomSubEntity.GetEntityManager( _
                                                    HostFramework, ACTData.GALLANEX_RELATION_ENTITY_NAME)

            Dim strManagedEntity As String = ACTData.GetTableName(ACTData.ACTTableName.TBL_ACTIVITY)

            Dim dsRelations As DataSet = Nothing
            ' The lookup passes only the child side: the activity id with the activity table name,
            ' which is how project links store the activity.
            dsRelations = Data.SQL.GetRelationEntityDataSet(HostFramework, EntityDataMode, entityManagerRelations, Nothing, Nothing, Nothing, _
                                                        Activity.ActivityId, ACTData.GetTableName(ACTData.ACTTableName.TBL_ACTIVITY))
            ' An activity without a link returns False. When several rows match, only the first
            ' row's parent is used.
            If dsRelations.Tables(0).Rows.Count = 0 Then
                Return False
            End If

            xxxUpdateActivitiesProjectTotals = True

            Dim entityManagerProject As CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing
            ' The project table is read from the link's ParentEntityName, so the manager is
            ' resolved from each link rather than fixed by the caller.
            entityManagerProject = CustomSubEntity.GetEntityManager( _
                                               HostFramework, CStr(dsRelations.Tables(0).Rows(0).Item("ParentEntityName")))

            ' A project record passed by the caller is used as it is. Otherwise the project is
            ' loaded by the first link's ParentEntityID through the manager resolved above.
            If ProjectSubEntityGallanex Is Nothing Then
                ProjectSubEntityGallanex = CustomSubEntity.GetCustomSubEntityByGuid(New Guid(dsRelations.Tables(0).Rows(0).Item("ParentEntityID").ToString), entityManagerProject)
            End If


            If Not ProjectSubEntityGallanex Is Nothing Then

                Dim strDefaultFields As String = Preferences.GetValue("SubEntity.ActivityFields.ToCalculateUp.Default." & entityManagerProject.ManagedEntity.Name)
                Dim strFreeFields As String = Preferences.GetValue("SubEntity.ActivityFields.ToCalculateUp.Custom." & entityManagerProject.ManagedEntity.Name)
                ' And binds tighter than Or, so this reads as (both lists empty) Or (both lists a
                ' lone ";"). When one list is empty and the other is filled, the method goes on.
                If strDefaultFields = String.Empty And strFreeFields = String.Empty Or strDefaultFields = ";" And strFreeFields = ";" Then
                    Return True
                End If

                ' All activities linked to the project are loaded again, so the totals cover the
                ' whole project and not only the activity that was passed in.
                Dim objActivityList As ActivityList = getActivityList(HostFramework, EntityDataMode, _
                                                                  Nothing, _
                                                                    New Guid(dsRelations.Tables(0).Rows(0).Item("ParentEntityID").ToString), _
                                                                    dsRelations.Tables(0).Rows(0).Item("ParentEntityName").ToString, Nothing)

                ' The array gets one more slot than the number of pieces in the Custom list. Only
                ' names that resolve in both the project table and the extended table get an
                ' accumulator, and the other slots stay Nothing.
                Dim ObjectNamed(strFreeFields.Split(CChar(";")).Length) As ObjectNamed
                Dim intIncrement As Integer = 0

                For Each field As String In strFreeFields.Split(CChar(";"))

                    Dim Field1 As MutableEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(field, entityManagerProject)
                    Dim Field2 As MutableEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(field, cEntityManagerExtended)

                    If Not Field1 Is Nothing And Not Field2 Is Nothing Then
                        ObjectNamed(intIncrement) = New ObjectNamed(0, field)
                        intIncrement += 1
                    End If
                Next

                Dim intCalc1Open As Integer = 0
                Dim intCalc1Closed As Integer = 0

                Dim xCalc1Open As Decimal = 0
                Dim xCalc1Closed As Decimal = 0

                Dim intCalc2Open As Decimal = 0
                Dim intCalc2Closed As Decimal = 0

                Dim xCalc2Open As Integer = 0
                Dim xCalc2Closed As Integer = 0


                Dim datActivitiesNextDate As DateTime

                ' Each activity's billable increment is read once here and added to the open or
                ' closed billable sum below.
                For Each objActivity As Activity In objActivityList

                    Dim decBillableIncrement As Decimal = 0
                    decBillableIncrement = CDec(getActivityExtendedValue(HostFramework, EntityDataMode, "Activity Billable Increment", objActivity, cEntityManagerExtended, cEntityManagerRelation))

                    ' Unlike the list-based overload, custom fields here have no ACTIVITYTYPES or
                    ' DURATIONTYPE filter: every linked activity adds its extended value for every
                    ' resolved field.
                    For Each objCustomSubEntity2 As ObjectNamed In ObjectNamed
                        If Not objCustomSubEntity2 Is Nothing Then

                            objCustomSubEntity2.Value += (getActivityExtendedValue(HostFramework, EntityDataMode, objCustomSubEntity2.Name, objActivity, cEntityManagerExtended, cEntityManagerRelation))


                        End If
                    Next


                    ' Open and cleared activities are added up as in
                    ' UpdateActivitiesProjectTotals: cleared ones feed the closed counters and
                    ' durations, and the others feed the open counters, open durations and the
                    ' next date.
                    If objActivity.IsCleared Then
                        intCalc1Closed += 1

                        Select Case CalcIncrements
                            Case CustomControls.AttachedToActivity.CalcIncrements.Minutes
                                xCalc1Closed = xCalc1Closed + (objActivity.DurationValue / 10000000 / 60)
                            Case CustomControls.AttachedToActivity.CalcIncrements.Hours
                                xCalc1Closed = xCalc1Closed + (objActivity.DurationValue / 10000000 / 60 / 60)
                            Case CustomControls.AttachedToActivity.CalcIncrements.WorkDay
                                xCalc1Closed = xCalc1Closed + (objActivity.DurationValue / 10000000 / 60 / 60 / 8)
                            Case CustomControls.AttachedToActivity.CalcIncrements.Days
                                xCalc1Closed = xCalc1Closed + (objActivity.DurationValue / 10000000 / 60 / 60 / 24)

                        End Select


                        ' intCalc2Closed is a Decimal, so fractional increments such as 0.5
                        ' are kept in the total.
                        intCalc2Closed = intCalc2Closed + decBillableIncrement
                        xCalc2Closed += 1
                    Else
                        intCalc1Open += 1
                        Select Case CalcIncrements
                            Case CustomControls.AttachedToActivity.CalcIncrements.Minutes
                                xCalc1Open = xCalc1Open + (objActivity.DurationValue / 10000000 / 60)
                            Case CustomControls.AttachedToActivity.CalcIncrements.Hours
                                xCalc1Open = xCalc1Open + (objActivity.DurationValue / 10000000 / 60 / 60)
                            Case CustomControls.AttachedToActivity.CalcIncrements.WorkDay
                                xCalc1Open = xCalc1Open + (objActivity.DurationValue / 10000000 / 60 / 60 / 8)
                            Case CustomControls.AttachedToActivity.CalcIncrements.Days
                                xCalc1Open = xCalc1Open + (objActivity.DurationValue / 10000000 / 60 / 60 / 24)

                        End Select
                        If datActivitiesNextDate = Nothing Then
                            datActivitiesNextDate = objActivity.StartTime
                        End If

                        If objActivity.StartTime < datActivitiesNextDate Then
                            datActivitiesNextDate = objActivity.StartTime
                        End If
                        ' Open billable totals use the same Decimal accumulation as the closed
                        ' totals above.
                        intCalc2Open = intCalc2Open + decBillableIncrement
                        xCalc2Open += 1
                    End If

                Next


                ' Custom accumulators are written by field type before the fixed fields, as in the
                ' list-based overload.
                For Each objObjectNamed As ObjectNamed In ObjectNamed
                    If Not objObjectNamed Is Nothing Then
                        Dim field As MutableEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(objObjectNamed.Name, entityManagerProject)
                        If Not field Is Nothing Then

                            Select Case field.ACTFieldType
                                Case Database.FieldDataType.Decimal
                                    field.SetValue(ProjectSubEntityGallanex, CDec(objObjectNamed.Value))
                                Case Database.FieldDataType.Currency
                                    field.SetValue(ProjectSubEntityGallanex, CDec(objObjectNamed.Value))
                                Case Database.FieldDataType.Integer
                                    field.SetValue(ProjectSubEntityGallanex, CInt(objObjectNamed.Value))
                            End Select
                        End If
                    End If
                Next

                ' Fixed entries are matched as "Name;" in the Default list, without brackets, so
                ' each must be followed directly by a semicolon. That semicolon is what stops
                ' "Activities Count;" from matching inside "Activities Count Open;".
                If strDefaultFields.Contains("Activities Count;") Then
                    Dim field As MutableEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("Activities Count", entityManagerProject)
                    If Not field Is Nothing Then
                        field.SetValue(ProjectSubEntityGallanex, intCalc1Closed + intCalc1Open)
                    Else
                        xxxUpdateActivitiesProjectTotals = False
                    End If
                End If

                If strDefaultFields.Contains("Activities Count Open;") Then
                    Dim field As MutableEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("Activities Count Open", entityManagerProject)
                    If Not field Is Nothing Then
                        field.SetValue(ProjectSubEntityGallanex, intCalc1Open)
                    Else
                        xxxUpdateActivitiesProjectTotals = False
                    End If
                End If

                If strDefaultFields.Contains("Activities Count Closed;") Then
                    Dim field As MutableEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("Activities Count Closed", entityManagerProject)
                    If Not field Is Nothing Then
                        field.SetValue(ProjectSubEntityGallanex, intCalc1Closed)
                    Else
                        xxxUpdateActivitiesProjectTotals = False
                    End If
                End If

                ' The fraction rule is the same as before: closed over total when both sides are
                ' non-zero. Otherwise 1 is written when nothing is open and 0 when nothing is
                ' closed.
                If strDefaultFields.Contains("Activities Count Percentage;") Then
                    Dim field As MutableEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("Activities Count Percentage", entityManagerProject)
                    If Not field Is Nothing Then
                        If intCalc1Open <> 0 And intCalc1Closed <> 0 Then
                            field.SetValue(ProjectSubEntityGallanex, CDec(intCalc1Closed / (intCalc1Closed + intCalc1Open)))
                        Else
                            If intCalc1Closed = intCalc1Closed + intCalc1Open Then
                                field.SetValue(ProjectSubEntityGallanex, 1D)
                            Else
                                field.SetValue(ProjectSubEntityGallanex, 0D)
                            End If
                        End If
                    Else
                        xxxUpdateActivitiesProjectTotals = False
                    End If
                End If

                ' DBNull clears the field when none of the project's activities is open.
                If strDefaultFields.Contains("Activities Next Date;") Then
                    Dim field As MutableEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("Activities Next Date", entityManagerProject)
                    If Not field Is Nothing Then
                        If datActivitiesNextDate = Nothing Then
                            field.SetValue(ProjectSubEntityGallanex, DBNull.Value)
                        Else
                            field.SetValue(ProjectSubEntityGallanex, datActivitiesNextDate)
                        End If
                    Else
                        xxxUpdateActivitiesProjectTotals = False
                    End If
                End If


                ' A Decimal field gets the exact duration sum, and an Integer field gets each part
                ' rounded by CInt before adding. Fields of other types are left as they were.
                If strDefaultFields.Contains("Activities Duration;") Then
                    Dim field As MutableEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("Activities Duration", entityManagerProject)
                    If Not field Is Nothing Then
                        Select Case field.ACTFieldType
                            Case Database.FieldDataType.Decimal
                                field.SetValue(ProjectSubEntityGallanex, xCalc1Open + xCalc1Closed)
                            Case Database.FieldDataType.Integer
                                field.SetValue(ProjectSubEntityGallanex, CInt(xCalc1Open) + CInt(xCalc1Closed))
                        End Select
                    Else
                        xxxUpdateActivitiesProjectTotals = False
                    End If
                End If

                If strDefaultFields.Contains("Activities Duration Open;") Then
                    Dim field As MutableEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("Activities Duration Open", entityManagerProject)
                    If Not field Is Nothing Then
                        Select Case field.ACTFieldType
                            Case Database.FieldDataType.Decimal
                                field.SetValue(ProjectSubEntityGallanex, xCalc1Open)
                            Case Database.FieldDataType.Integer
                                field.SetValue(ProjectSubEntityGallanex, CInt(xCalc1Open))
                        End Select
                    Else
                        xxxUpdateActivitiesProjectTotals = False
                    End If
                End If

                If strDefaultFields.Contains("Activities Duration Closed;") Then
                    Dim field As MutableEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("Activities Duration Closed", entityManagerProject)
                    If Not field Is Nothing Then
                        Select Case field.ACTFieldType
                            Case Database.FieldDataType.Decimal
                                field.SetValue(ProjectSubEntityGallanex, xCalc1Closed)
                            Case Database.FieldDataType.Integer
                                field.SetValue(ProjectSubEntityGallanex, CInt(xCalc1Closed))
                        End Select
                    Else
                        xxxUpdateActivitiesProjectTotals = False
                    End If
                End If

                If strDefaultFields.Contains("Activities Duration Percentage;") Then
                    Dim field As MutableEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("Activities Duration Percentage", entityManagerProject)
                    If Not field Is Nothing Then
                        If xCalc1Open <> 0 And xCalc1Closed <> 0 Then
                            field.SetValue(ProjectSubEntityGallanex, CDec(xCalc1Closed / (xCalc1Open + xCalc1Closed)))
                        Else
                            If xCalc1Closed = xCalc1Open + xCalc1Closed Then
                                field.SetValue(ProjectSubEntityGallanex, 1D)
                            Else
                                field.SetValue(ProjectSubEntityGallanex, 0D)
                            End If
                        End If
                    Else
                        xxxUpdateActivitiesProjectTotals = False
                    End If
                End If


                ' Billable durations are the sums of each activity's "Activity Billable Increment"
                ' value, with a missing value counted as 0.
                If strDefaultFields.Contains("Activities Billable Duration;") Then
                    Dim field As MutableEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("Activities Billable Duration", entityManagerProject)
                    If Not field Is Nothing Then
                        field.SetValue(ProjectSubEntityGallanex, intCalc2Open + intCalc2Closed)
                    Else
                        xxxUpdateActivitiesProjectTotals = False
                    End If
                End If

                If strDefaultFields.Contains("Activities Billable Duration Open;") Then
                    Dim field As MutableEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("Activities Billable Duration Open", entityManagerProject)
                    If Not field Is Nothing Then
                        field.SetValue(ProjectSubEntityGallanex, intCalc2Open)
                    Else
                        xxxUpdateActivitiesProjectTotals = False
                    End If
                End If

                If strDefaultFields.Contains("Activities Billable Duration Closed;") Then
                    Dim field As MutableEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("Activities Billable Duration Closed", entityManagerProject)
                    If Not field Is Nothing Then
                        field.SetValue(ProjectSubEntityGallanex, intCalc2Closed)
                    Else
                        xxxUpdateActivitiesProjectTotals = False
                    End If
                End If

                If strDefaultFields.Contains("Activities Billable Duration Percentage;") Then
                    Dim field As MutableEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("Activities Billable Duration Percentage", entityManagerProject)
                    If Not field Is Nothing Then
                        If intCalc2Open <> 0 And intCalc2Closed <> 0 Then
                            field.SetValue(ProjectSubEntityGallanex, CDec(intCalc2Closed / (intCalc2Open + intCalc2Closed)))
                        Else
                            If intCalc2Closed = intCalc2Open + intCalc2Closed Then
                                field.SetValue(ProjectSubEntityGallanex, 1D)
                            Else
                                field.SetValue(ProjectSubEntityGallanex, 0D)
                            End If
                        End If
                    Else
                        xxxUpdateActivitiesProjectTotals = False
                    End If
                End If


                ' Billable counts go up once per activity, whatever that activity's increment
                ' value is.
                If strDefaultFields.Contains("Activities Billable Count;") Then
                    Dim field As MutableEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("Activities Billable Count", entityManagerProject)
                    If Not field Is Nothing Then
                        field.SetValue(ProjectSubEntityGallanex, xCalc2Open + xCalc2Closed)
                    Else
                        xxxUpdateActivitiesProjectTotals = False
                    End If
                End If

                If strDefaultFields.Contains("Activities Billable Count Open;") Then
                    Dim field As MutableEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("Activities Billable Count Open", entityManagerProject)
                    If Not field Is Nothing Then
                        field.SetValue(ProjectSubEntityGallanex, xCalc2Open)
                    Else
                        xxxUpdateActivitiesProjectTotals = False
                    End If
                End If

                If strDefaultFields.Contains("Activities Billable Count Closed;") Then
                    Dim field As MutableEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("Activities Billable Count Closed", entityManagerProject)
                    If Not field Is Nothing Then
                        field.SetValue(ProjectSubEntityGallanex, xCalc2Closed)
                    Else
                        xxxUpdateActivitiesProjectTotals = False
                    End If
                End If

                If strDefaultFields.Contains("Activities Billable Count Percentage;") Then
                    Dim field As MutableEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("Activities Billable Count Percentage", entityManagerProject)
                    If Not field Is Nothing Then
                        If xCalc2Open <> 0 And xCalc2Closed <> 0 Then
                            field.SetValue(ProjectSubEntityGallanex, CDec(xCalc2Closed / (xCalc2Open + xCalc2Closed)))
                        Else
                            If xCalc2Closed = xCalc2Open + xCalc2Closed Then
                                field.SetValue(ProjectSubEntityGallanex, 1D)
                            Else
                                field.SetValue(ProjectSubEntityGallanex, 0D)
                            End If
                        End If
                    Else
                        xxxUpdateActivitiesProjectTotals = False
                    End If
                End If


                ' The project record is saved once, after all field writes.
                ProjectSubEntityGallanex.Update()
                Return xxxUpdateActivitiesProjectTotals
            End If
        Catch ex As Exception
            Throw ex
        End Try
        Return False

    End Function


    ''' <summary>
    ''' Reads one field, by any of its names, from the activity's extended record. Returns
    ''' Nothing when the name does not resolve in the extended table or the activity has no
    ''' extended record. Exceptions are passed on to the caller.
    ''' </summary>
    Public Shared Function getActivityExtendedValue(ByVal HostFramework As ActFramework, ByVal EntityDataMode As GallanexEnumorators.EntityDataMode, ByVal FieldAlias As String, _
                                            ByVal Activity As Activity, _
                                              ByVal cEntityManagerExtended As CustomSubEntityManager(Of _
                                                 CustomSubEntityGallanex), ByVal cEntityManagerRelation As CustomSubEntityManager(Of CustomSubEntityGallanex)) As Object
        Try
            ' The extended record is found through the relation table on every call, so a caller
            ' reading several fields performs one relation lookup per field.
            Dim SubEntityActivityExtended As CustomSubEntityGallanex = getActivityExtenedEntity(HostFramework, EntityDataMode, Activity, cEntityManagerExtended, cEntityManagerRelation)
            Dim ItemField As MutableEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(FieldAlias, cEntityManagerExtended)
            If Not ItemField Is Nothing AndAlso Not SubEntityActivityExtended Is Nothing Then
                Return ItemField.GetValue(SubEntityActivityExtended)
            End If
        Catch ex As Exception
            Throw ex
        End Try
        Return Nothing

    End Function

    ''' <summary>
    ''' Writes one field, found by any of its names, on the activity's extended record and saves the
    ''' record. When no record is passed, setActivityExtenedEntity first finds the existing one or
    ''' creates and links a new one. It returns True after saving and False when the name does not
    ''' resolve in the extended table. Exceptions reach the caller.
    ''' </summary>
    Public Shared Function setActivityExtendedValue(ByRef HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal EntityDataMode As GallanexEnumorators.EntityDataMode, ByVal FieldAlias As String, _
                                             ByVal Activity As Activity, ByVal value As Object, _
                                             ByVal SubEntityActivityExtended As CustomSubEntityGallanex, _
                                             ByVal cEntityManagerExtended As CustomSubEntityManager(Of _
                                                CustomSubEntityGallanex), ByVal cEntityManagerRelation As CustomSubEntityManager(Of CustomSubEntityGallanex)) As Boolean
        Try
            If SubEntityActivityExtended Is Nothing Then
                SubEntityActivityExtended = setActivityExtenedEntity(HostApplication, HostFramework, EntityDataMode, Activity, cEntityManagerExtended, cEntityManagerRelation)
            End If

            Dim ItemField As MutableEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(FieldAlias, cEntityManagerExtended)
            If Not ItemField Is Nothing Then
                ' A value that is Nothing clears the field. Any other value, including zero
                ' or False, is written as given.
                If value Is Nothing Then
                    ItemField.SetValue(SubEntityActivityExtended, Nothing)
                Else
                    ItemField.SetValue(SubEntityActivityExtended, value)
                End If
                ' Each call saves immediately, so setting several fields means several Update
                ' calls on the same record.
                SubEntityActivityExtended.Update()
                Return True
            End If
        Catch ex As Exception
            Throw ex
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Loads the activities linked as children of one parent record. When the caller passes no
    ''' relation manager, one is built from the relation table's descriptor. The child ids of all
    ''' matching rows are collected and fetched in one call, filtered by ActivityStatusMode. It
    ''' returns Nothing when the relation table is missing, no row matches, the mode is not Open,
    ''' Cleared or All, or an exception was logged.
    ''' </summary>
    Public Shared Function getActivityList(ByVal HostFramework As ActFramework, ByVal EntityDataMode As GallanexEnumorators.EntityDataMode, ByVal EntityManagerRelations As CustomSubEntityManager(Of _
                                      CustomSubEntityGallanex), ByVal ParentEntityID As Guid, _
                                        ByVal ParentEntityName As String, ByVal ActivityStatusMode As GallanexEnumorators.ActivityStatusMode) As ActivityList
        Try
            ' When the relation table does not exist the descriptor is Nothing, the manager stays
            ' Nothing, and the check that follows returns Nothing.
            If EntityManagerRelations Is Nothing Then
                Dim entityDescriptor As CustomEntityDescriptor
                entityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, ACTData.GALLANEX_RELATION_ENTITY_NAME)

                If Not entityDescriptor Is Nothing Then
                    EntityManagerRelations = HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(entityDescriptor)
                End If
            End If

            If EntityManagerRelations Is Nothing Then
                Return Nothing
            End If

            Dim intIndex As Integer
            Dim dsRelations As DataSet

            ' The query selects rows with the given parent id and name whose child table name is
            ' the activity table, which is the shape setActivityAttachedToProject writes.
            dsRelations = Data.SQL.GetRelationEntityDataSet(HostFramework, EntityDataMode, EntityManagerRelations, Nothing, ParentEntityID, _
                                                        ParentEntityName, Nothing, ACTData.GetTableName(ACTData.ACTTableName.TBL_ACTIVITY))

            If dsRelations Is Nothing Then Return Nothing
            If dsRelations.Tables(0).Rows.Count = 0 Then Return Nothing

            ' The upper bound is Rows.Count - 1, which gives exactly one slot per row: three rows
            ' use indices 0 to 2.
            Dim ChildEntityID As Guid() = New Guid(dsRelations.Tables(0).Rows.Count - 1) {}
            For Each RowItem As DataRow In dsRelations.Tables(0).Rows
                ' Each ChildEntityID is stored as text and parsed back into a Guid. A value that
                ' is not a valid Guid throws, and the Catch then returns Nothing for the whole
                ' list.
                ChildEntityID(intIndex) = New Guid(RowItem.Item("ChildEntityID").ToString)
                intIndex += 1
            Next

            ' The Open mode passes True to GetActivityListByGuids and the Cleared mode passes
            ' False.
            Select Case ActivityStatusMode
                Case GallanexEnumorators.ActivityStatusMode.Open
                    Return Activities.GetActivityListByGuids(HostFramework, ChildEntityID, True)

                Case GallanexEnumorators.ActivityStatusMode.Cleared
                    Return Activities.GetActivityListByGuids(HostFramework, ChildEntityID, False)


                ' "All" fetches with True and returns that list, which holds both open and
                ' cleared activities.
                Case GallanexEnumorators.ActivityStatusMode.All
                    Dim aal As ActivityList = Activities.GetActivityListByGuids(HostFramework, ChildEntityID, True)
                    Return aal

            End Select


        Catch ex As Exception
            LogError.Write(ex, "getActivityList")
        End Try
        Return Nothing

    End Function

    ''' <summary>
    ''' Links an activity to a project as the child of a relation row, creating the row when it does
    ''' not exist, and returns that row. The child name is the activity table name from
    ''' ACTData.GetTableName, the same form getActivityList and getProjectActitityIsAttachedTo query
    ''' with.
    ''' </summary>
    Public Shared Function setActivityAttachedToProject(ByVal HostFramework As ActFramework, ByVal EntityDataMode As GallanexEnumorators.EntityDataMode, ByVal Activity As Activity, _
                                                 ByVal ProjectEntityID As Guid, ByVal ProjectEntityName As String) As DataRow
        Dim entityManagerRelations As CustomSubEntityManager( _
            Of CustomSubEntityGallanex) = CustomSubEntity.GetEntityManager( _
                    HostFramework, ACTData.GALLANEX_RELATION_ENTITY_NAME)

        Dim strManagedEntity As String = ACTData.GetTableName(ACTData.ACTTableName.TBL_ACTIVITY)
        setActivityAttachedToProject = GetRelationRow(HostFramework, EntityDataMode, entityManagerRelations, _
                                               ProjectEntityID, ProjectEntityName, _
                                                                        Activity.ActivityId, _
                                                                   strManagedEntity, True)
    End Function

    ''' <summary>
    ''' Lookup-only twin of setActivityAttachedToProject. It uses the same keys with AddIfNotFound
    ''' False, so it returns Nothing instead of creating a link.
    ''' </summary>
    Public Shared Function getActivityAttachedToProject(ByVal HostFramework As ActFramework, ByVal EntityDataMode As GallanexEnumorators.EntityDataMode, ByVal Activity As Activity, _
                                                 ByVal ProjectEntityID As Guid, ByVal ProjectEntityName As String) As DataRow
        Dim entityManagerRelations As CustomSubEntityManager( _
            Of CustomSubEntityGallanex) = CustomSubEntity.GetEntityManager( _
                    HostFramework, ACTData.GALLANEX_RELATION_ENTITY_NAME)

        Dim strManagedEntity As String = ACTData.GetTableName(ACTData.ACTTableName.TBL_ACTIVITY)
        getActivityAttachedToProject = GetRelationRow(HostFramework, EntityDataMode, entityManagerRelations, _
                                                ProjectEntityID, ProjectEntityName, Activity.ActivityId, _
                                                                   strManagedEntity, False)
    End Function

    ''' <summary>
    ''' Reports whether GetRelationRow finds a row that has the activity as child under the project
    ''' table's name. ParentEntityID is passed at its default value. It returns True when a row is
    ''' found and False otherwise, and exceptions reach the caller.
    ''' </summary>
    Public Shared Function isActivityAttachedToProject(ByRef HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal EntityDataMode As GallanexEnumorators.EntityDataMode, ByVal Activity As Activity, _
                                                 ByVal EntityManagerProject As CustomSubEntityManager(Of _
                                             CustomSubEntityGallanex), ByVal EntityManagerRelations As CustomSubEntityManager(Of _
                                                                            CustomSubEntityGallanex)) As Boolean
        Try

            Dim strManagedEntity As String = ACTData.GetTableName(ACTData.ACTTableName.TBL_ACTIVITY)
            Dim ParentEntityID As Guid

            If Not GetRelationRow(HostFramework, EntityDataMode, EntityManagerRelations, _
                                               ParentEntityID, EntityManagerProject.ManagedEntity.Name, Activity.ActivityId, _
                                                                      strManagedEntity, False) Is Nothing Then
                Return True
            End If

        Catch ex As Exception
            Throw ex
        End Try
        Return False

    End Function

    ''' <summary>
    ''' Convenience form that reads the activity's current contacts and passes them to the Activity
    ''' overload. The extended manager is used both to create a new record and to search for an
    ''' existing one.
    ''' </summary>
    Public Shared Function setActivityExtenedEntity(ByRef HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal EntityDataMode As GallanexEnumorators.EntityDataMode, ByVal Activity As Activity, _
                                              ByVal cEntityManagerExtended As CustomSubEntityManager(Of _
                                               CustomSubEntityGallanex), ByVal cEntityManagerRelation As CustomSubEntityManager(Of CustomSubEntityGallanex)) As CustomSubEntityGallanex

        Try
            Dim ContactList As Act.Framework.Contacts.ContactList = Nothing
            If Not Activity Is Nothing Then
                ContactList = Activities.GetCurrentContacts(HostApplication, HostFramework, Activity.ActivityContacts, False)
            End If
            Return setActivityExtenedEntity(HostApplication, HostFramework, EntityDataMode, _
                                                    cEntityManagerExtended, _
                                                    ContactList, Activity, _
                                                    cEntityManagerExtended, cEntityManagerRelation)

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Returns the extended record of an activity template, creating and linking one when none
    ''' exists. A record is found or created only when a contact list is available, either passed in
    ''' or read from the template's contacts; without one, Nothing is returned. A new record gets
    ''' that contact list, the template's activity id in ParentEntityID, and a relation row with the
    ''' activity id as parent and the new record as child.
    ''' </summary>
    Public Shared Function setActivityExtenedEntity(ByRef HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal EntityDataMode As GallanexEnumorators.EntityDataMode, ByVal EntityManager As CustomSubEntityManager(Of _
                                                       CustomSubEntityGallanex), ByVal ContactList As ContactList, _
                                                       ByVal cActivityTemplate As Act.Framework.Activities.ActivityTemplate, _
                                                         ByVal cEntityManagerExtended As CustomSubEntityManager(Of _
                                                 CustomSubEntityGallanex), ByVal cEntityManagerRelation As CustomSubEntityManager(Of CustomSubEntityGallanex)) As CustomSubEntityGallanex
        Try

            ' Without a manager nothing can be created or linked, so Nothing is returned before
            ' any lookup.
            If EntityManager Is Nothing Then
                Return Nothing
            End If

            If ContactList Is Nothing Then
                If Not cActivityTemplate Is Nothing Then
                    ContactList = Activities.GetCurrentContacts(HostApplication, HostFramework, cActivityTemplate.ActivityContacts, False)
                End If
            End If


            If Not ContactList Is Nothing Then

                If EntityManager Is Nothing Then
                    Throw New ACTEntityManagerIsNull("Entity manager was not found: SubEntityItemAddExtendedActivity")
                End If

                Dim SubEntityGallanex As CustomSubEntityGallanex = Nothing

                ' The existing-record lookup goes through the relation table, so only records that
                ' already have their relation row are found here.
                SubEntityGallanex = getActivityExtenedEntity(HostFramework, EntityDataMode, cActivityTemplate, cEntityManagerExtended, cEntityManagerRelation)

                If SubEntityGallanex Is Nothing Then
                    SubEntityGallanex = EntityManager.CreateEntity()
                    SubEntityGallanex.SetContacts(ContactList)

                    ' Errors while filling the link fields, saving or linking are logged and not
                    ' rethrown, and the new record is still returned to the caller.
                    Try

                        If Not cActivityTemplate Is Nothing Then
                            Dim field As MutableEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", EntityManager)
                            If Not field Is Nothing Then
                                field.SetValue(SubEntityGallanex, cActivityTemplate.ActivityId.ToString)
                            End If

                            Dim field2 As MutableEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", EntityManager)
                            If Not field2 Is Nothing Then
                                field2.SetValue(SubEntityGallanex, ACTData.GALLANEX_EXTENDED_ACTIVITY)
                            End If
                        End If

                        ' Update runs before the relation row is created, and that row stores
                        ' SubEntityGallanex.ID as the child.
                        SubEntityGallanex.Update()


                        ' The parent name is the enum member name TBL_ACTIVITY.ToString and the
                        ' child name is the extended table constant. getActivityExtenedEntity
                        ' queries with exactly these two strings, so a change on either side
                        ' breaks the pairing.
                        GetRelationRow(HostFramework, EntityDataMode, cEntityManagerRelation, _
                                                            cActivityTemplate.ActivityId, ACTData.ACTTableName.TBL_ACTIVITY.ToString, _
                                                                SubEntityGallanex.ID, ACTData.GALLANEX_EXTENDED_ACTIVITY, True)

                    Catch ex As Exception
                        LogError.Write(ex, "SetValue:ParentEntityID")
                    End Try
                End If


                Return SubEntityGallanex


            End If


        Catch
            Throw
        End Try

        Return Nothing

    End Function

    ''' <summary>
    ''' Applies the same find-or-create logic as the template overload, keyed on an Activity.
    ''' Contacts come from the activity when no list is passed, and nothing is found or created
    ''' without contacts. The result is the existing or new extended record, or Nothing.
    ''' </summary>
    Public Shared Function setActivityExtenedEntity(ByRef HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal EntityDataMode As GallanexEnumorators.EntityDataMode, ByVal EntityManager As CustomSubEntityManager(Of _
                                                       CustomSubEntityGallanex), ByVal ContactList As ContactList, _
                                                       ByVal Activity As Activity, _
                                                         ByVal cEntityManagerExtended As CustomSubEntityManager(Of _
                                               CustomSubEntityGallanex), ByVal cEntityManagerRelation As CustomSubEntityManager(Of CustomSubEntityGallanex)) As CustomSubEntityGallanex
        Try
            If EntityManager Is Nothing Then
                Return Nothing
            End If

            If ContactList Is Nothing Then
                If Not Activity Is Nothing Then
                    ContactList = Activities.GetCurrentContacts(HostApplication, HostFramework, Activity.ActivityContacts, False)

                End If
            End If

            If Not ContactList Is Nothing Then


                If EntityManager Is Nothing Then
                    Throw New ACTEntityManagerIsNull("Entity manager was not found: SubEntityItemAddExtendedActivity")
                End If

                Dim SubEntityGallanex As CustomSubEntityGallanex = Nothing

                SubEntityGallanex = getActivityExtenedEntity(HostFramework, EntityDataMode, Activity, cEntityManagerExtended, cEntityManagerRelation)

                If SubEntityGallanex Is Nothing Then
                    SubEntityGallanex = EntityManager.CreateEntity()
                    SubEntityGallanex.SetContacts(ContactList)

                    Try

                        If Not Activity Is Nothing Then
                            Dim field As MutableEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", EntityManager)
                            If Not field Is Nothing Then
                                field.SetValue(SubEntityGallanex, Activity.ActivityId.ToString)
                            End If

                            Dim field2 As MutableEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", EntityManager)
                            If Not field2 Is Nothing Then
                                field2.SetValue(SubEntityGallanex, ACTData.GALLANEX_EXTENDED_ACTIVITY)


                            End If
                        End If

                        SubEntityGallanex.Update()


                        ' Uses the same parent and child names as the template overload, so a
                        ' record created by either overload is found by either
                        ' getActivityExtenedEntity overload that goes through the relation table.
                        GetRelationRow(HostFramework, EntityDataMode, cEntityManagerRelation, _
                                        Activity.ActivityId, ACTData.ACTTableName.TBL_ACTIVITY.ToString, _
                                            SubEntityGallanex.ID, ACTData.GALLANEX_EXTENDED_ACTIVITY, True)

                    Catch ex As Exception
                        ' If linking fails, the error is only logged and the saved record is
                        ' returned without a relation row. Later relation-based lookups will not
                        ' find that record.
                        LogError.Write(ex, "SetValue:ParentEntityID")
                    End Try

                End If


                Return SubEntityGallanex


            End If


        Catch
            Throw
        End Try

        Return Nothing

    End Function

    ''' <summary>
    ''' Finds the extended record directly by filtering the extended table on the given field equal
    ''' to the activity id text, without using the relation table. setActivityExtenedEntity writes
    ''' the activity id into the ParentEntityID field, so passing that field's descriptor matches
    ''' the records it creates. The method returns the first match or Nothing, and exceptions reach
    ''' the caller.
    ''' </summary>
    Public Shared Function getActivityExtenedEntity(ByVal HostFramework As ActFramework, ByVal EntityDataMode As GallanexEnumorators.EntityDataMode, _
                                                ByVal Activity As Activity, _
                                                ByVal cEntityManagerExtended As CustomSubEntityManager(Of _
                                                    CustomSubEntityGallanex), ByVal cEntityManagerRelation As CustomSubEntityManager(Of _
                                                        CustomSubEntityGallanex), _
                                                            ByVal PatrentEntityIDFieldDescriptor As CustomEntityFieldDescriptor) As CustomSubEntityGallanex

        Try
            Dim filters(0) As IFilterCriteria
            filters(0) = New ComparisonFilterCriteria(PatrentEntityIDFieldDescriptor, _
                     ComparisonFilterCriteria.Operation.EqualTo, Activity.ActivityId.ToString)


            Dim customSubEntityList As CustomEntityList(Of _
                        CustomSubEntityGallanex) = cEntityManagerExtended.GetCustomEntities(Nothing, filters)

            If customSubEntityList.Count = 0 Then
                Return Nothing
            End If

            Return customSubEntityList(0)

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Finds an activity template's extended record through its relation row and loads the child by
    ''' the Guid stored in ChildEntityID. The row has the activity id as parent under the
    ''' TBL_ACTIVITY name, and the extended table name as child name. It returns Nothing when no
    ''' link exists. A ChildEntityID that is not a valid Guid, like any other exception, reaches the
    ''' caller.
    ''' </summary>
    Public Shared Function getActivityExtenedEntity(ByVal HostFramework As ActFramework, ByVal EntityDataMode As GallanexEnumorators.EntityDataMode, _
                                                   ByVal cActivityTemplate As Act.Framework.Activities.ActivityTemplate, _
                                                   ByVal cEntityManagerExtended As CustomSubEntityManager(Of _
                                                       CustomSubEntityGallanex), ByVal cEntityManagerRelation As CustomSubEntityManager(Of _
                                                           CustomSubEntityGallanex)) As CustomSubEntityGallanex
        Try

            Dim relationRow As DataRow = GetRelationRow(HostFramework, EntityDataMode, cEntityManagerRelation, _
                        cActivityTemplate.ActivityId, ACTData.ACTTableName.TBL_ACTIVITY.ToString, Nothing, ACTData.GALLANEX_EXTENDED_ACTIVITY, False)

            If relationRow Is Nothing Then Return Nothing

            Return CustomSubEntity.GetCustomSubEntityByGuid(New Guid(relationRow.Item("ChildEntityID").ToString), cEntityManagerExtended)

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Activity form of the same relation-based lookup. AddIfNotFound is False, so reading never
    ''' creates a link.
    ''' </summary>
    Public Shared Function getActivityExtenedEntity(ByVal HostFramework As ActFramework, ByVal EntityDataMode As GallanexEnumorators.EntityDataMode, _
                                                  ByVal Activity As Activity, _
                                                  ByVal cEntityManagerExtended As CustomSubEntityManager(Of _
                                                      CustomSubEntityGallanex), ByVal cEntityManagerRelation As CustomSubEntityManager(Of _
                                                          CustomSubEntityGallanex)) As CustomSubEntityGallanex
        Try

            Dim relationRow As DataRow = GetRelationRow(HostFramework, EntityDataMode, cEntityManagerRelation, _
                      Activity.ActivityId, ACTData.ACTTableName.TBL_ACTIVITY.ToString, Nothing, ACTData.GALLANEX_EXTENDED_ACTIVITY, False)

            If relationRow Is Nothing Then Return Nothing

            Return CustomSubEntity.GetCustomSubEntityByGuid(New Guid(relationRow.Item("ChildEntityID").ToString), cEntityManagerExtended)

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Returns the project record an activity is linked to. The relation row is sought by the
    ''' project table's name with the activity as child, and the project is loaded by the row's
    ''' ParentEntityID through the given project manager. It returns Nothing when no row matches,
    ''' and exceptions reach the caller.
    ''' </summary>
    Public Shared Function getProjectActitityIsAttachedTo(ByVal HostFramework As ActFramework, ByVal EntityDataMode As GallanexEnumorators.EntityDataMode, _
                                                      ByVal ActivityID As Guid, ByVal EntityManagerProject As CustomSubEntityManager( _
                                                  Of CustomSubEntityGallanex)) As CustomSubEntityGallanex

        Try

            Dim entityManagerRelations As CustomSubEntityManager( _
                Of CustomSubEntityGallanex) = CustomSubEntity.GetEntityManager( _
                        HostFramework, ACTData.GALLANEX_RELATION_ENTITY_NAME)

            Dim strManagedEntity As String = ACTData.GetTableName(ACTData.ACTTableName.TBL_ACTIVITY)
            Dim relationRow As DataRow = GetRelationRow(HostFramework, EntityDataMode, entityManagerRelations, _
                                                   Nothing, EntityManagerProject.ManagedEntity.Name, ActivityID, _
                                                                      strManagedEntity, False)
            If relationRow Is Nothing Then
                Return Nothing
            End If

            Return CustomSubEntity.GetCustomSubEntityByGuid(New Guid(relationRow.Item("ParentEntityID").ToString), EntityManagerProject)

        Catch ex As Exception
            Throw ex

        End Try
    End Function

    ''' <summary>
    ''' Returns True only when both the extended activity table and the relation table exist; the
    ''' extended opportunity table is not part of the check. Exceptions are logged and return False.
    ''' </summary>
    Public Shared Function ExtendedCustomTablesInstalled(ByVal HostFramework As ActFramework) As Boolean
        Try

            If (CustomSubEntity.GetCustomEntityDescriptor(HostFramework, ACTData.GALLANEX_EXTENDED_ACTIVITY) Is Nothing) Or _
                         (CustomSubEntity.GetCustomEntityDescriptor(HostFramework, ACTData.GALLANEX_RELATION_ENTITY_NAME) Is Nothing) Then
                Return False
            End If
            Return True

        Catch ex As Exception
            LogError.Write(ex, "ExtendedCustomTablesInstalled:HostFramework")
        End Try
        Return False
    End Function


    ''' <summary>
    ''' Forwards to the overload that takes no calendar preferences.
    ''' </summary>
    Public Shared Function ExtendedCustomTablesInstalled(ByVal HostFramework As ActFramework, ByVal xxxPreferencesCVP As Preferences_Calendar, ByVal PreferencesDIT As Preferences_Impact, ByVal AvailViewsDataTable As ModuleOptions.AvailViewsDataTable, _
                               ByVal InstallProjectTable As Boolean, lDisplayDialog As Boolean) As Boolean
        Return ExtendedCustomTablesInstalled(HostFramework, PreferencesDIT, AvailViewsDataTable, InstallProjectTable, lDisplayDialog)
    End Function

    ''' <summary>
    ''' Installs the relation and extended activity tables when either is missing, after a
    ''' permission check and, when asked, a confirmation dialog. It can also import a Projects
    ''' table, register its view and add three sample projects. It returns True only when the
    ''' install ran during this call. It returns False when both tables already exist, the user may
    ''' not modify the database, the dialog is not answered Yes, a table cannot be created, or an
    ''' exception was logged.
    ''' </summary>
    Public Shared Function ExtendedCustomTablesInstalled(ByVal HostFramework As ActFramework, ByVal PreferencesDIT As Preferences_Impact, ByVal AvailViewsDataTable As ModuleOptions.AvailViewsDataTable, _
                               ByVal InstallProjectTable As Boolean, lDisplayDialog As Boolean) As Boolean
        Try

            If (CustomSubEntity.GetCustomEntityDescriptor(HostFramework, ACTData.GALLANEX_EXTENDED_ACTIVITY) Is Nothing) Or _
                         (CustomSubEntity.GetCustomEntityDescriptor(HostFramework, ACTData.GALLANEX_RELATION_ENTITY_NAME) Is Nothing) Then

                ' Subscriber databases and users without modify rights get different messages, but
                ' both cases stop the install and return False.
                If ACTData.CanUserModifyDatabase(HostFramework) = False Then
                    If HostFramework.ActDatabase.IsSubscriber Then
                        MessageBox.Show("You cannot make changes to a remote database .", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        MessageBox.Show("You do not have privileges to make changes to the database .", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                    Return False
                End If

                Dim frmWelcome As New frmWelcomeExtendeTable(PreferencesDIT)
                Dim dr As DialogResult = DialogResult.None

                ' With lDisplayDialog False the install goes ahead as if the user had answered
                ' Yes. The form is created in both cases and disposed straight after.
                If lDisplayDialog Then
                    dr = frmWelcome.ShowDialog()
                Else
                    dr = DialogResult.Yes
                End If
                frmWelcome.Dispose()

                If dr = Windows.Forms.DialogResult.Yes Then
                    ' Each call returns True when its table already exists, so a partly
                    ' installed database is completed here; a table that fails returns False.
                    If Not addRelationTable(HostFramework) Then Return False
                    If Not addExtendedActivityTable(HostFramework) Then Return False

                    If InstallProjectTable Then
                        ' The Projects template zip is expected in a folder under the host's
                        ' startup path. When the file is missing a warning is shown, and the
                        ' method still returns True because the core tables were created.
                        Dim strFileFolderPath As String = Application.StartupPath & "\Plugins\Gallanex Computing\CustomViewTemplates\Projects\"
                        Dim strFilePath2 As String = strFileFolderPath & "Project tracking with Activities.zip"
                        Dim intParentEntity As ParentEntity
                        intParentEntity = 0

                        If Assembly.GetEntryAssembly.GetName().Version > New Version(12, 0, 0, 0) Then
                            intParentEntity = CType(15, ParentEntity)
                        Else
                            intParentEntity = CType(7, ParentEntity)
                        End If

                        If File.Exists(strFilePath2) Then
                            ' The Projects table is created from the zip. Only when the import
                            ' reports success is the view registered and sample data added.
                            If CustomSubEntity.ImportCustomTableSettings(HostFramework, "Projects", "Projects", "Project table for the Calendar Toolkit", _
                                                         intParentEntity, True, PreferencesDIT.PreferenceFolderShared, strFilePath2, String.Empty, _
                                                         True, True, True, True, True, True, True, True, True, True, True) Then

                                ' The new view row gives "Projects" as table name, display name
                                ' and key. It turns on the list view, the detail views and the
                                ' calendar switch, and maps the calendar start, end and
                                ' description to the template's fields. AcceptChanges marks the
                                ' row unchanged in the DataTable before SaveModulesDataSet stores
                                ' the table.
                                Dim row As ModuleOptions.AvailViewsRow = AvailViewsDataTable.NewRow

                                row.ViewCustomTableDisplayName = "Projects"
                                row.ViewCustomTableName = "Projects"
                                row.ViewKey = "Projects"
                                row.ListView = True
                                row.ContactDetails = True
                                row.CompanyDetails = True
                                row.GroupDetails = True
                                row.OppDetails = True
                                row.CalendarSwitch = True
                                row.CalendarStartDate = "Start DateTime"
                                row.CalendarEndDate = "End DateTime"
                                row.CalendarDescription = "Project Name"

                                AvailViewsDataTable.Rows.Add(row)
                                AvailViewsDataTable.AcceptChanges()

                                PreferencesDIT.SaveModulesDataSet(HostFramework, AvailViewsDataTable)

                                ' Sample projects are added through a BindingSource over the
                                ' user's entity list: AddNew supplies a new item, its fields are
                                ' set by name, and Update saves it. Because bs is typed as Object,
                                ' these calls are late-bound. Any failure in this block is
                                ' ignored, so only some of the samples may remain.
                                Try
                                    Dim entityManagerProject As CustomSubEntityManager(Of _
                           CustomSubEntityGallanex) = CustomSubEntity.GetEntityManager(HostFramework, "Projects")
                                    Dim bs As Object = New BindingSource
                                    Dim objCustomEntityList As CustomEntityList(Of _
                                                    CustomSubEntityGallanex) = CustomSubEntity.GetEntityList(entityManagerProject, HostFramework.Contacts.GetMyRecord, Nothing, Nothing)
                                    bs.DataSource = objCustomEntityList
                                    Dim newProject As CustomSubEntityGallanex


                                    newProject = bs.AddNew
                                    newProject.SetContacts(HostFramework.Contacts.GetContactAsContactList(HostFramework.Contacts.GetMyRecord))
                                    CustomSubEntity.GetFieldDescriptorByANYString("Project Name", entityManagerProject).SetValue(newProject, "Calendar Toolkit Rollout")
                                    CustomSubEntity.GetFieldDescriptorByANYString("Location", entityManagerProject).SetValue(newProject, "NYC USA")
                                    CustomSubEntity.GetFieldDescriptorByANYString("Project Type", entityManagerProject).SetValue(newProject, "Installation")
                                    CustomSubEntity.GetFieldDescriptorByANYString("Project Lead", entityManagerProject).SetValue(newProject, "Alex Morgan")
                                    CustomSubEntity.GetFieldDescriptorByANYString("Status", entityManagerProject).SetValue(newProject, "Prospect")
                                    CustomSubEntity.GetFieldDescriptorByANYString("Description", entityManagerProject).SetValue(newProject, "Installation of the Gallanex Calendar Toolkit as soon as possible.")
                                    ' Sample dates are relative to today: the first project runs
                                    ' from today to today + 3 days, the second from +1 to +4, and
                                    ' the third from +4 to +7.
                                    Dim xDateTime As DateTime
                                    Dim yDateTime As DateTime
                                    xDateTime = Now.Date
                                    yDateTime = Now.Date.AddDays(3)

                                    CustomSubEntity.GetFieldDescriptorByANYString("Start DateTime", entityManagerProject).SetValue(newProject, xDateTime)
                                    CustomSubEntity.GetFieldDescriptorByANYString("End DateTime", entityManagerProject).SetValue(newProject, yDateTime)

                                    newProject.Update()

                                    newProject = bs.AddNew
                                    newProject.SetContacts(HostFramework.Contacts.GetContactAsContactList(HostFramework.Contacts.GetMyRecord))
                                    CustomSubEntity.GetFieldDescriptorByANYString("Project Name", entityManagerProject).SetValue(newProject, "Calendar Toolkit")
                                    CustomSubEntity.GetFieldDescriptorByANYString("Location", entityManagerProject).SetValue(newProject, "London, UK")
                                    CustomSubEntity.GetFieldDescriptorByANYString("Project Type", entityManagerProject).SetValue(newProject, "Installation")
                                    CustomSubEntity.GetFieldDescriptorByANYString("Project Lead", entityManagerProject).SetValue(newProject, "Alex Morgan")
                                    CustomSubEntity.GetFieldDescriptorByANYString("Status", entityManagerProject).SetValue(newProject, "Key Customer")
                                    CustomSubEntity.GetFieldDescriptorByANYString("Description", entityManagerProject).SetValue(newProject, "Installation of the Gallanex Calendar Toolkit as soon as possible.")
                                    xDateTime = Now.Date.AddDays(1)
                                    yDateTime = Now.Date.AddDays(4)
                                    CustomSubEntity.GetFieldDescriptorByANYString("Start DateTime", entityManagerProject).SetValue(newProject, xDateTime)
                                    CustomSubEntity.GetFieldDescriptorByANYString("End DateTime", entityManagerProject).SetValue(newProject, yDateTime)

                                    newProject.Update()

                                    newProject = bs.AddNew
                                    newProject.SetContacts(HostFramework.Contacts.GetContactAsContactList(HostFramework.Contacts.GetMyRecord))
                                    CustomSubEntity.GetFieldDescriptorByANYString("Project Name", entityManagerProject).SetValue(newProject, "Oppportunity Toolkit")
                                    CustomSubEntity.GetFieldDescriptorByANYString("Location", entityManagerProject).SetValue(newProject, "Sydney NSW")
                                    CustomSubEntity.GetFieldDescriptorByANYString("Project Type", entityManagerProject).SetValue(newProject, "Installation")
                                    CustomSubEntity.GetFieldDescriptorByANYString("Project Lead", entityManagerProject).SetValue(newProject, "Alex Morgan")
                                    CustomSubEntity.GetFieldDescriptorByANYString("Status", entityManagerProject).SetValue(newProject, "Customer")
                                    CustomSubEntity.GetFieldDescriptorByANYString("Description", entityManagerProject).SetValue(newProject, "Installation of the Gallanex Calendar Toolkit as soon as possible.")
                                    xDateTime = Now.Date.AddDays(4)
                                    yDateTime = Now.Date.AddDays(7)
                                    CustomSubEntity.GetFieldDescriptorByANYString("Start DateTime", entityManagerProject).SetValue(newProject, xDateTime)
                                    CustomSubEntity.GetFieldDescriptorByANYString("End DateTime", entityManagerProject).SetValue(newProject, yDateTime)

                                    newProject.Update()

                                Catch ex As Exception

                                End Try

                                ' This prompt appears after a successful import whether or not the
                                ' sample projects were created.
                                If MessageBox.Show("A custom table named 'Projects' has been successfully added." & vbCr & vbCr & "Do you want to design the data-entry form now? " & vbCr, "I-Calendar", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then
                                    Try
                                        Dim strDLYfile As String = PreferencesDIT.PreferenceFolderShared & "Projects.dly"
                                        If File.Exists(strDLYfile) Then
                                        End If
                                    Catch ex As Exception
                                        LogError.Write(ex, "EditForm:PROJECTS")
                                    End Try
                                End If


                            End If
                        Else
                            MessageBox.Show("File is missing: " & strFilePath2, "I-Calendar", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        End If
                    End If


                    Return True
                Else
                    Return False
                End If

            Else
                Return False
            End If

        Catch ex As Exception
            LogError.Write(ex, "ExtendedCustomTablesInstalled")
        End Try
        Return False

    End Function

    ''' <summary>
    ''' Decides whether an activity type is tracked. Both the extended activity table and the
    ''' relation table must exist. Then the first row of dsTypesProjects' first table whose
    ''' "Column2" equals the type name, ignoring case, supplies the answer from its "isEnabled"
    ''' column. A type without a row, or a logged exception, returns False.
    ''' </summary>
    Public Shared Function CanTrackActivity(ByVal HostFramework As ActFramework, ByVal cActivityType As Act.Framework.Activities.ActivityType, ByVal dsTypesProjects As DataSet) As Boolean

        Try
            If (CustomSubEntity.GetCustomEntityDescriptor(HostFramework, ACTData.GALLANEX_EXTENDED_ACTIVITY) Is Nothing) Or _
                         (CustomSubEntity.GetCustomEntityDescriptor(HostFramework, ACTData.GALLANEX_RELATION_ENTITY_NAME) Is Nothing) Then

                Return False
            End If

            Dim CanTrack As Boolean = False
            For Each typeRow As DataRow In dsTypesProjects.Tables(0).Rows
                ' Exit For stops at the first matching row, so a later duplicate row for the same
                ' type never overrides it.
                If typeRow.Item("Column2").ToString.ToUpper = cActivityType.Name.ToString.ToUpper Then
                    CanTrack = CBool(typeRow.Item("isEnabled"))
                    Exit For
                End If

            Next
            Return CanTrack

        Catch ex As Exception
            LogError.Write(ex, "CanTrackActivities")
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Lets the user pick a project and re-links the activity to it. Returns True only when a
    ''' link was made on OK. Any exception is logged and returns False.
    ''' </summary>
    Public Shared Function TrackActivityIntoProject(ByVal HostApplication As Object, ByVal HostFramework As ActFramework, ByVal EntityDataMode As GallanexEnumorators.EntityDataMode, _
                                                        ByVal Activity As Activity, ByVal EntityManagerProject As CustomSubEntityManager( _
                                                            Of CustomSubEntityGallanex), _
                                                                 ByVal Preferences As Preferences_Impact, ApplicationMode As GallanexEnumorators.ApplicationMode) As Boolean
        Try
            Dim boolDialogCancel As Boolean = False

            Dim frmPicker As New frmEntityPicker(HostApplication, HostFramework, ACTData.ACTTableName.TBL_CUSTOM, EntityManagerProject.ManagedEntity.Name, _
                                Nothing, False, GallanexEnumorators.HostApplicationType.Application, True, ApplicationMode)
            ' The picker opens as a modal dialog over HostApplication. The CType to Form succeeds
            ' only when that object is a Form.
            Dim dr As DialogResult = frmPicker.ShowDialog(CType(HostApplication, Form))


            If dr = DialogResult.OK Then

                ' The existing link is looked up with no project id or name and removed by
                ' DeleteRelationRow. That method matches only on the activity as child, so the old
                ' project link is gone before the new one is written.
                Dim dtr As DataRow = getActivityAttachedToProject(HostFramework, GallanexEnumorators.EntityDataMode.Database, Activity, Nothing, Nothing)

                If Not dtr Is Nothing Then
                    DeleteRelationRow(HostFramework, GallanexEnumorators.EntityDataMode.Database, Activity)
                End If

                ' Only item 0 of the picker's selection is linked. This write uses the
                ' EntityDataMode passed in, while the lookup and the delete above use Database
                ' mode.
                setActivityAttachedToProject(HostFramework, EntityDataMode, Activity, frmPicker.SelectedEntityList.Item(0).ID, EntityManagerProject.ManagedEntity.Name)

                boolDialogCancel = True

            ElseIf dr = DialogResult.Abort Then

                ' Abort shows a message, leaves the links unchanged and returns False.
                MessageBox.Show("Not implemented at this time.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                boolDialogCancel = False

            Else
                boolDialogCancel = False
            End If

            ' When the picker's attach box is unchecked, the database's ActivityTracking.Switch
            ' preference is set to "FALSE", whichever button closed the dialog.
            If frmPicker.chkAttachToRecord.Checked = False Then
                Preferences.SetValue(HostFramework.CurrentDatabase & ".ActivityTracking.Switch", "FALSE")

            End If

            frmPicker.Dispose()
            Return boolDialogCancel

        Catch ex As Exception
            LogError.Write(ex, "TrackActivityIntoProject")
        End Try
        Return False
    End Function

    Public Shared Function UpdateActivityExtendedFields(ByVal HostFramework As ActFramework, ByVal Activity As Activity) As Boolean
        Return False

    End Function
    Public Shared Function UpdateActivitiesProjectTotals(ByVal HostFramework As ActFramework, ByVal Activity As Activity) As Boolean
        Return False

    End Function

    ''' <summary>
    ''' Opens a record in the edit form, resolving its manager from the table name. A Nothing record
    ''' opens nothing, and errors are logged.
    ''' </summary>
    Public Shared Sub OpenEntity(ByVal HostApplication As Object, ByVal HostFramework As ActFramework, ByVal SubEntity As CustomSubEntityGallanex, ByVal EntityManagerName As String, _
                                ByVal EntityViewMode As GallanexEnumorators.EntityViewMode, _
                                     ByVal EntityTabMode As GallanexEnumorators.EntityTabMode)

        Try
            Dim entityManagerProject As CustomSubEntityManager(Of _
                       CustomSubEntityGallanex) = CustomSubEntity.GetEntityManager(HostFramework, EntityManagerName)

            If Not SubEntity Is Nothing Then

                CustomSubEntity.SubEntityItemEdit(HostApplication, HostFramework, EntityViewMode, _
                                                      EntityTabMode, SubEntity, Nothing, entityManagerProject)
            End If
        Catch Ex As Exception
            LogError.Write(Ex, "OpenEntity")
        End Try
    End Sub

    ''' <summary>
    ''' Forwards with an empty layout file name.
    ''' </summary>
    Public Shared Sub OpenParent(ByVal HostApplication As Object, ByVal HostFramework As ActFramework, ByVal EntityManagerProject As CustomSubEntityManager( _
                                       Of CustomSubEntityGallanex), ByVal EntityManagerRelations As CustomSubEntityManager( _
                                      Of CustomSubEntityGallanex), ByVal Activity As Activity, _
                                ByVal EntityViewMode As GallanexEnumorators.EntityViewMode, _
                                     ByVal EntityTabMode As GallanexEnumorators.EntityTabMode)

        OpenParent(HostApplication, HostFramework, EntityManagerProject, EntityManagerRelations, Activity, EntityViewMode, EntityTabMode, String.Empty)
    End Sub
    ''' <summary>
    ''' Opens the project an activity is linked to, in the given view and tab mode and with the
    ''' given layout file. The lookup always uses Database mode. When the activity has no project
    ''' nothing opens, and errors are logged.
    ''' </summary>
    Public Shared Sub OpenParent(ByVal HostApplication As Object, ByVal HostFramework As ActFramework, ByVal EntityManagerProject As CustomSubEntityManager( _
                                       Of CustomSubEntityGallanex), ByVal EntityManagerRelations As CustomSubEntityManager( _
                                      Of CustomSubEntityGallanex), ByVal Activity As Activity, _
                                ByVal EntityViewMode As GallanexEnumorators.EntityViewMode, _
                                     ByVal EntityTabMode As GallanexEnumorators.EntityTabMode, ByVal LayoutFileName As String)
        Try
            Dim eManagerProject As String = String.Empty
            Dim eFieldName As String = String.Empty

            Dim SubEntityGallanex As CustomSubEntityGallanex = getProjectSubEntity(HostApplication, HostFramework, GallanexEnumorators.EntityDataMode.Database, EntityManagerProject, EntityManagerRelations, Activity)

            If Not SubEntityGallanex Is Nothing Then
                CustomSubEntity.SubEntityItemEdit(HostApplication, HostFramework, EntityViewMode, EntityTabMode, _
                                                 SubEntityGallanex, Nothing, EntityManagerProject, LayoutFileName)
            End If

        Catch Ex As Exception

            LogError.Write(Ex, "OpenParent")
        End Try

    End Sub

    ''' <summary>
    ''' Looks up the project in two steps: isActivityAttachedToProject confirms that a link to the
    ''' project table exists, then getProjectActitityIsAttachedTo loads the project record. It
    ''' returns Nothing when the project manager is Nothing, the activity is not linked, or an error
    ''' was logged.
    ''' </summary>
    Public Shared Function getProjectSubEntity(ByRef HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal EntityDataMode As GallanexEnumorators.EntityDataMode, ByVal EntityManagerProject As CustomSubEntityManager( _
                                Of CustomSubEntityGallanex), ByVal EntityManagerRelations As CustomSubEntityManager( _
                                  Of CustomSubEntityGallanex), ByVal Activity As Activity) As CustomSubEntityGallanex
        Try


            If Not EntityManagerProject Is Nothing Then

                If isActivityAttachedToProject(HostApplication, HostFramework, EntityDataMode, Activity, _
                                                     EntityManagerProject, EntityManagerRelations) Then


                    Return getProjectActitityIsAttachedTo(HostFramework, EntityDataMode, Activity.ActivityId, _
                                                          EntityManagerProject)


                End If
            End If

        Catch ex As Exception
            LogError.Write(ex, "getProjectSubEntity")
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Links the activity to the parent whose Guid is given as a string, creating the relation row
    ''' when needed. The method returns Nothing on every path. A string that does not parse as a
    ''' Guid throws inside the Try and is logged.
    ''' </summary>
    Public Shared Function setProjectSubEntity(ByVal HostFramework As ActFramework, ByVal EntityDataMode As GallanexEnumorators.EntityDataMode, ByVal Activity As Activity, _
                                                 ByVal ParentEntityID As String, ByVal ParentEntityName As String) As CustomSubEntityGallanex

        Try

            setActivityAttachedToProject(HostFramework, EntityDataMode, Activity, New Guid(ParentEntityID.ToString), ParentEntityName)
        Catch ex As Exception
            LogError.Write(ex, "getProjectSubEntity")
        End Try
        Return Nothing
    End Function


End Class
