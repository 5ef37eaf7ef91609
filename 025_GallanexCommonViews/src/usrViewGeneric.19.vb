' Builds the DataSet that feeds this generic view's grid and handles list refresh requests.
' GetCustomDataSetActivities takes one of two paths. If the current date filter field is
' START_DATE_TIME, or the view is not in Activities mode, it builds an in-memory table from
' CurrentActivityList, with columns taken from field descriptors and the grid's visible columns,
' and fills one row per kept activity. Otherwise it puts together the SQLCurrent* select, from,
' where and order members and runs the query, optionally folding duplicate entity rows into one.
' Both paths log failures and return an empty DataSet. The RefreshList overloads and the edit-form
' close handler all end by calling the parameterless RefreshList.
Imports Act.Framework.CustomEntities
Imports Janus.Windows.GridEX
Imports DevExpress.XtraPivotGrid
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Data

Partial Public Class usrViewGeneric
    Inherits UserControl

    ''' <summary>
    ''' WhereStringForOneRecord is used only on the SQL path, where SQLWhereStringfromUI turns it
    ''' into the where clause. The in-memory path ignores it.
    ''' </summary>
    Private Function GetCustomDataSetActivities(ByVal WhereStringForOneRecord As String) As DataSet

        ' The outer Try wraps both paths. Any exception outside the inner SQL Try, including
        ' ToUpper on a Nothing preference value, is logged and the method returns a new empty
        ' DataSet.
        Try

            ' VB's Or does not short-circuit, so the preference lookup and ToUpper run even when
            ' the mode test alone would decide the branch.
            If (Me.PreferencesEntity.GetValue(EntityName & ".Filter.CurrentDateField").ToUpper = "START_DATE_TIME" _
            Or _
            Not Me.EntityViewMode = GallanexEnumorators.EntityViewMode.Activities) Then

                'here we need to get dataset from activities and entity manger records
                'create new dataset
                Dim ResultSet As New DataSet

                'now add datatable for entity data and activity
                ResultSet.Tables.Add(Activities.GetDataTableFromFieldDescriptors(HostFramework, "EntityItems"))

                ' With no activity list, the caller still gets a table with the field-descriptor
                ' columns but no rows, rather than an empty DataSet.
                If CurrentActivityList Is Nothing Then
                    Return ResultSet
                End If

                Dim showDelegate As Boolean = False
                Dim showStatus As Boolean = False
                Dim showActivity As Boolean = False

                ' Outlook or delegated tasks are shown only when the preference text equals
                ' "TRUE". Any other value, including a missing one, hides them.
                showDelegate = If(Me.PreferencesEntity.GetValue("TaskList.Show.OutlookTasks") = "TRUE", True, False)

                Dim CalendarHourOFFSET As Integer = 0
                ' Maps the calendar hour-format preference to an offset passed later to
                ' PopulateActivityRowGridExV5. For example, "2" gives 2. Any value outside "0" to
                ' "3" falls back to 0.
                Select Case Me.Preferences.GetValue("Calendar.HourFormat")
                    Case "0"
                        CalendarHourOFFSET = 0
                    Case "1"
                        CalendarHourOFFSET = 1
                    Case "2"
                        CalendarHourOFFSET = 2
                    Case "3"
                        CalendarHourOFFSET = 3
                    Case Else
                        CalendarHourOFFSET = 0
                End Select

                'get reference to the extended and parent project entity manager

                Dim Entity_ManagerExtended As CustomSubEntityManager(Of CustomSubEntityGallanex) = EntityManagerExtended
                ' Either manager may be Nothing. Each one is checked before it is used to set
                ' flags or fetch records.
                Dim Entity_ManagerProject As CustomSubEntityManager(Of CustomSubEntityGallanex) = EntityManagerProject

                'go through each column in grid to determine if have to add the project and sub entity fields in activity dataset
                For Each col As GridEXColumn In usrGridExGeneric.GridEX.RootTable.Columns
                    ' Only visible grid columns decide which related records are fetched and which
                    ' extra columns are created. Hidden columns cost nothing per activity.
                    If col.Visible Then

                        ' If a visible column's DataMember contains the extended entity's name,
                        ' showActivity is set. The extended record is then looked up for every
                        ' activity further down.
                        If Not Entity_ManagerExtended Is Nothing Then
                            'determine if it is one of the extended sub entity expressions
                            If col.DataMember.Contains(EntityManagerExtended.ManagedEntity.Name) Then showActivity = True
                        End If
                        ' If a visible column's DataMember contains the project entity's name,
                        ' showStatus is set. The project record is then fetched for every
                        ' activity.
                        If Not Entity_ManagerProject Is Nothing Then
                            'determine if it is one of the project sub entity expressions
                            If col.DataMember.Contains(EntityManagerProject.ManagedEntity.Name) Then showStatus = True
                        End If

                        'make sure the column doesnt already exist
                        If Not ResultSet.Tables(0).Columns.Contains(col.DataMember) Then
                            'first make sure this column is added to the activity entity

                            If Not col.Tag Is Nothing Then
                                ' sType stays String.Empty for any field type not listed in the
                                ' Select Case below.
                                Dim sType As String = String.Empty
                                ' A Tag that is a FieldDescriptor supplies its type through
                                ' fielddataType. Any other Tag is read through ACTFieldType using
                                ' late binding. Both map to the same CLR type names.
                                If TypeOf (col.Tag) Is Act.Framework.Database.FieldDescriptor Then
                                    ' Late-bound member access on Object, resolved at run time.
                                    ' For example, WholeNumber becomes System.Int32, YesNo becomes
                                    ' System.Boolean, List becomes System.Object, and Currency is
                                    ' held as System.String.
                                    Select Case col.Tag.fielddataType
                                        Case Act.Framework.Database.FieldDataType.ACTDateTime
                                            sType = "System.DateTime"
                                        Case Act.Framework.Database.FieldDataType.ACTMoney
                                            sType = "System.Decimal"
                                        Case Act.Framework.Database.FieldDataType.ActText
                                            sType = "System.String"
                                        Case Act.Framework.Database.FieldDataType.Number
                                            sType = "System.Decimal"
                                        Case Act.Framework.Database.FieldDataType.OLETime
                                            sType = "System.DateTime"
                                        Case Act.Framework.Database.FieldDataType.Time
                                            sType = "System.DateTime"
                                        Case Act.Framework.Database.FieldDataType.LongNumber
                                            sType = "System.Decimal"
                                        Case Act.Framework.Database.FieldDataType.Expression
                                            sType = "System.String"
                                        Case Act.Framework.Database.FieldDataType.Formula
                                            sType = "System.String"
                                        Case Act.Framework.Database.FieldDataType.Day
                                            sType = "System.String"
                                        Case Act.Framework.Database.FieldDataType.Month
                                            sType = "System.String"
                                        Case Act.Framework.Database.FieldDataType.WholeNumber
                                            sType = "System.Int32"
                                        Case Act.Framework.Database.FieldDataType.Year
                                            sType = "System.String"
                                        Case Act.Framework.Database.FieldDataType.List
                                            sType = "System.Object"
                                        Case Act.Framework.Database.FieldDataType.DateOnly
                                            sType = "System.DateTime"
                                        Case Act.Framework.Database.FieldDataType.Currency
                                            sType = "System.String"
                                        Case Act.Framework.Database.FieldDataType.Multimedia_Smart
                                            sType = "System.String"
                                        Case Act.Framework.Database.FieldDataType.YesNo
                                            sType = "System.Boolean"
                                    End Select
                                Else
                                    ' Same mapping as the FieldDescriptor branch, read from a
                                    ' different member. A Tag without ACTFieldType fails at run
                                    ' time and lands in the outer Catch.
                                    Select Case col.Tag.ACTFieldType
                                        Case Act.Framework.Database.FieldDataType.ACTDateTime
                                            sType = "System.DateTime"
                                        Case Act.Framework.Database.FieldDataType.ACTMoney
                                            sType = "System.Decimal"
                                        Case Act.Framework.Database.FieldDataType.ActText
                                            sType = "System.String"
                                        Case Act.Framework.Database.FieldDataType.Number
                                            sType = "System.Decimal"
                                        Case Act.Framework.Database.FieldDataType.OLETime
                                            sType = "System.DateTime"
                                        Case Act.Framework.Database.FieldDataType.Time
                                            sType = "System.DateTime"
                                        Case Act.Framework.Database.FieldDataType.LongNumber
                                            sType = "System.Decimal"
                                        Case Act.Framework.Database.FieldDataType.Expression
                                            sType = "System.String"
                                        Case Act.Framework.Database.FieldDataType.Formula
                                            sType = "System.String"
                                        Case Act.Framework.Database.FieldDataType.Day
                                            sType = "System.String"
                                        Case Act.Framework.Database.FieldDataType.Month
                                            sType = "System.String"
                                        Case Act.Framework.Database.FieldDataType.WholeNumber
                                            sType = "System.Int32"
                                        Case Act.Framework.Database.FieldDataType.Year
                                            sType = "System.String"
                                        Case Act.Framework.Database.FieldDataType.List
                                            sType = "System.Object"
                                        Case Act.Framework.Database.FieldDataType.DateOnly
                                            sType = "System.DateTime"
                                        Case Act.Framework.Database.FieldDataType.Currency
                                            sType = "System.String"
                                        Case Act.Framework.Database.FieldDataType.Multimedia_Smart
                                            sType = "System.String"
                                        Case Act.Framework.Database.FieldDataType.YesNo
                                            sType = "System.Boolean"
                                    End Select
                                End If

                                ' Reached only for visible columns that have a Tag and whose
                                ' DataMember is not already a column. This keeps columns that came
                                ' from the field descriptors from being added a second time.
                                ResultSet.Tables(0).Columns.Add(col.DataMember, Type.GetType(sType))

                            End If

                        End If

                    End If
                Next

                'if using chart then make sure each series is available 
                If Not Me.usrChartGeneric Is Nothing Then
                    If Me.usrChartGeneric.Visible Then
                        For Each Series As DevExpress.XtraCharts.Series In Me.usrChartGeneric.ChartControl1.Series
                            Dim s As String = ""

                        Next
                    End If
                End If
                'if using pivot then make sure each field is available 
                If Not Me.usrPivotGeneric Is Nothing Then
                    If Me.usrPivotGeneric.Visible Then
                        For Each Field As PivotGridField In Me.usrPivotGeneric.PivotGridControl1.Fields
                            Dim s As String = ""

                        Next
                    End If
                End If

                ' Stays Nothing when there is no extended manager. It is passed through to
                ' getActivityExtenedEntity either way.
                Dim entityProject_ParentEntityRelation As CustomEntityFieldDescriptor = Nothing
                If Not Entity_ManagerExtended Is Nothing Then
                    'get a reference to the fieldDescriptor for the 
                    'standard Act! field PARENTENTITYRELATION.alias ParentEntityID
                    entityProject_ParentEntityRelation = Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", Entity_ManagerExtended)
                End If

                ' When true, team-member data is included in each row populated by
                ' PopulateActivityRowGridExV5.
                Dim showTeamMemberData As Boolean = False
                ' The key is built from the enum names. For example, a mode of ProjectTasks and a
                ' tab of X gives "ProjectTasks.X.Show.TaskList.UserData".
                If Me.PreferencesEntity.GetValue(Me.EntityViewMode.ToString & "." & Me.EntityTabMode.ToString & ".Show.TaskList.UserData") = "TRUE" Then showTeamMemberData = True

                ' Each activity is filtered in two stages, by record source and then by
                ' invitation, before any row is built.
                For Each ACTActivity As Act.Framework.Activities.Activity In CurrentActivityList

                    ' When delegated tasks are hidden, only activities whose SourceId is
                    ' ActivityRecord pass. With showDelegate on, every source passes.
                    Dim showActivityDetail As Boolean = True
                    If showDelegate = False Then
                        showActivityDetail = CBool(ACTActivity.SourceId = Act.Framework.Activities.ActivityRecordSource.ActivityRecord)
                    End If

                    If showActivityDetail Then

                        ' showLine holds the second filter, which applies only in ProjectTasks
                        ' mode.
                        Dim showLine As Boolean = True

                        ' In ProjectTasks mode, any activity with an invitation status other than
                        ' NotInvited is skipped. And does not short-circuit, so InvitationStatus
                        ' is read in every mode.
                        If EntityViewMode = GallanexEnumorators.EntityViewMode.ProjectTasks And Not ACTActivity.InvitationStatus = Act.Framework.Activities.ActivityInvitationStatus.NotInvited Then

                            'dont show parent entity activity via sharing
                            showLine = False

                        End If

                        ' Every surviving activity produces exactly one row.
                        If showLine Then

                            ' NewRow gives the row the table's schema, but the row is not part of
                            ' the table until Rows.Add further down.
                            Dim ActivityRow As DataRow = ResultSet.Tables(0).NewRow
                            ' The activity object itself is stored in every row, including in
                            ' virtual mode, so consumers can reach the full activity from any row.
                            ActivityRow("ACTActivity") = ACTActivity

                            ' In VirtualMode only the ACTActivity column is set. All the other
                            ' columns stay empty for the row.
                            If Not Me.VirtualMode Then

                                ' Stays Nothing unless a visible column needs project fields.
                                ' PopulateActivityRowGridExV5 receives that Nothing.
                                Dim EntityManagerProjectRecord As CustomSubEntityGallanex = Nothing
                                If showStatus Then
                                    ' This lookup happens once per activity, so it is skipped
                                    ' unless showStatus was set by the column scan.
                                    EntityManagerProjectRecord = CustomSubEntityRelations.getProjectSubEntity(HostApplication, HostFramework, Me.EntityDataMode, Me.EntityManagerProject, ACTActivity)
                                End If

                                'get the extended entity record for this activity
                                Dim EntityManagerExtendedRecord As CustomSubEntityGallanex = Nothing
                                ' The extended record lookup uses the ParentEntityID descriptor
                                ' found earlier, along with the relation manager.
                                If showActivity Then
                                    EntityManagerExtendedRecord = CustomSubEntityRelations.getActivityExtenedEntity(HostFramework, Me.EntityDataMode, ACTActivity, EntityManagerExtended, EntityManagerRelation, entityProject_ParentEntityRelation)
                                End If

                                'add row to datasource
                                Activities.PopulateActivityRowGridExV5(Me.HostFramework, _
                                                                            ActivityRow, _
                                                                            ACTActivity, _
                                                                            usrGridExGeneric.GridEX, _
                                                                            EntityManagerProjectRecord, _
                                                                            Me.EntityManagerProject, _
                                                                            EntityManagerExtendedRecord, _
                                                                            Me.EntityManagerExtended, _
                                                                            Me.RTFTextBox, _
                                                                            CalendarHourOFFSET, _
                                                                            showTeamMemberData, _
                                                                            Preferences.GetValue("UseDynamicMemberships") = "TRUE")

                                ' These standard columns are written after population, so these
                                ' values take precedence over anything PopulateActivityRowGridExV5
                                ' put in the same columns. Each name must exist in the table. If
                                ' it does not, the DataRow indexer throws and the outer Catch
                                ' returns an empty DataSet.
                                ActivityRow("ACTIVITY START_DATE_TIME") = ACTActivity.OccurTime
                                ActivityRow("START_DATE_TIME") = ACTActivity.OccurTime
                                ActivityRow("PRIORITY") = ACTActivity.PriorityName
                                ActivityRow("ACTIVITY_TYPE") = ACTActivity.TypeName
                                ActivityRow("CREATE_DATE") = ACTActivity.CreateDate
                                ActivityRow("EDIT_DATE") = ACTActivity.EditDate
                                ActivityRow("END_DATE_TIME") = ACTActivity.OccurEndTime
                                ActivityRow("IS_CLEARED") = ACTActivity.IsCleared
                                ActivityRow("TIMELESS") = ACTActivity.IsTimeless
                                ActivityRow("LAST_EDITED_BY") = ACTActivity.ScheduledFor
                                ActivityRow("ORGANIZER") = ACTActivity.Organizer
                                ActivityRow("IS_PRIVATE") = ACTActivity.IsPrivate
                                ActivityRow("RECORD_CREATOR") = ACTActivity.ScheduledBy
                            End If

                            ' The row is added only after it is fully filled.
                            ResultSet.Tables(0).Rows.Add(ActivityRow)

                        End If
                    End If

                Next

                Return ResultSet

            Else
                ' SQL path, used only in Activities mode when the date filter field is not
                ' START_DATE_TIME. The sort order comes from the grid's current sort.
                Me.SQLCurrentOrder = GetSortStringFromGridEx()

                SQLCurrentSelect = GetSelectStringfromGridEx(HostTableName, "CONTACT")
                Dim tableName As String = Me.EntityName.Replace(" ", "")

                ' Picks the entity table and its join table from the host table. For example,
                ' COMPANY gives "FROM ACTIVITY, COMPANY_ACTIVITY, COMPANY". GROUPS maps to GROUP,
                ' and any other table falls back to CONTACT.
                Dim ChildTableName As String = "CONTACT"
                Select Case Me.HostTableName
                    Case ACTData.ACTTableName.CONTACT
                        ChildTableName = "CONTACT"
                    Case ACTData.ACTTableName.COMPANY
                        ChildTableName = "COMPANY"
                    Case ACTData.ACTTableName.GROUPS
                        ChildTableName = "GROUP"
                    Case ACTData.ACTTableName.OPPORTUNITY
                        ChildTableName = "OPPORTUNITY"
                    Case Else
                        ChildTableName = "CONTACT"
                End Select

                SQLCurrentSelect = GetSelectStringfromGridEx(HostTableName, "ACTIVITY")
                SQLCurrentFrom = "FROM ACTIVITY, " & ChildTableName & "_ACTIVITY, " & ChildTableName

                ' Filter conditions from the UI, narrowed to one record when
                ' WhereStringForOneRecord is given.
                SQLCurrentWhere = SQLWhereStringfromUI(WhereStringForOneRecord)

                ' AND is added only when the UI produced conditions, so an empty filter yields
                ' just the join conditions.
                SQLCurrentWhere = SQLCurrentWhere & IIf(SQLCurrentWhere.Trim = String.Empty, "", " AND ")
                ' The joins are written into the where clause. For CONTACT: ACTIVITY.ACTIVITYID =
                ' CONTACT_ACTIVITY.ACTIVITYID AND CONTACT_ACTIVITY.CONTACTID = CONTACT.CONTACTID.
                SQLCurrentWhere = SQLCurrentWhere & " ACTIVITY.ACTIVITYID = " & ChildTableName & "_ACTIVITY.ACTIVITYID AND " & ChildTableName & "_ACTIVITY." & ChildTableName & "ID = " & ChildTableName & "." & ChildTableName & "ID  "

                Dim ResultSet As DataSet
                Try
                    ' An empty StartUpConnectString means the query goes through the host
                    ' framework's connection. Otherwise the explicit connection string is used.
                    If StartUpConnectString = String.Empty Then
                        ResultSet = SQL.getSQLDataSet(Me.HostFramework, Me.EntityDataMode, SQLCurrentSelect, SQLCurrentFrom, SQLCurrentWhere, SQLCurrentOrder)
                    Else
                        ResultSet = SQL.getSQLDataSet(StartUpConnectString, Me.EntityDataMode, SQLCurrentSelect, SQLCurrentFrom, SQLCurrentWhere, SQLCurrentOrder)
                    End If

                    ' Distinct mode keeps the first row for each entity id and treats later rows
                    ' with the same id as duplicates.
                    If Me.SQLSelectDistinct Then

                        ' The id column name repeats the entity name. For example, EntityName
                        ' "Contact" gives "Contact ContactID".
                        Dim distinctColName As String = Me.EntityName & " " & Me.EntityName & "ID"
                        Dim hash As New Dictionary(Of String, String)
                        Dim deleteList As New ArrayList
                        For Each row As DataRow In ResultSet.Tables(0).Rows

                            ' The id's text form is the dictionary key, so equal ids group
                            ' together whatever their column type.
                            Dim id As String = row(distinctColName).ToString

                            If hash.ContainsKey(id) Then
                                'duplicate record

                                'lets merge the two records so none of the unmailable data is lost by using the distinct SQL
                                Dim OriginalRecord() As DataRow = Nothing
                                ' The filter converts the id text to System.Guid, so the id column
                                ' must hold Guid values. The first match is the row kept earlier
                                ' for this id.
                                OriginalRecord = ResultSet.Tables(0).Select("(  [" & Me.EntityName & " " & Me.EntityName & "ID] = " & "CONVERT('" & id.ToString & "',System.Guid) )")
                                ' The duplicate's data is merged into the kept row before the
                                ' duplicate is dropped, so values found only on the duplicate are
                                ' kept.
                                If OriginalRecord.Length > 0 Then MergeRows("CONTACT", OriginalRecord(0), row)

                                ' Duplicates are only collected here. Removing rows while the For
                                ' Each is still walking the same collection would throw.
                                deleteList.Add(row)

                            Else
                                hash.Add(id, id)
                            End If
                        Next
                        'now delete all of the duplicate records
                        For Each row As DataRow In deleteList
                            ' Removal happens after enumeration has finished.
                            ResultSet.Tables(0).Rows.Remove(row)
                        Next
                    End If

                    If Me.SQLSelectDistinct Then
                        Try
                            ' The first column becomes the primary key. If that column still holds
                            ' duplicate or null values, the assignment throws and the exception is
                            ' ignored, so the DataSet is returned without a key.
                            ResultSet.Tables(0).PrimaryKey = New DataColumn() {ResultSet.Tables(0).Columns(0)}

                        Catch ex As Exception
                            Dim o As String = ""
                        End Try
                    End If

                    Return ResultSet
                Catch ex As Exception
                    ' Query or post-processing errors are logged with the full SQL parts. The
                    ' method then falls through to return an empty DataSet.
                    LogErrorRefreshData(ex, Me.EntityDataMode, SQLCurrentSelect, SQLCurrentFrom, SQLCurrentWhere, SQLCurrentOrder)
                End Try
            End If

        Catch ex As Exception
            LogErrorRefreshData(ex, Me.EntityDataMode, SQLCurrentSelect, SQLCurrentFrom, SQLCurrentWhere, SQLCurrentOrder)
        End Try

        ' Reached only after a logged error on either path.
        Return New DataSet
    End Function

    ''' <summary>
    ''' When requested, the options UI is refreshed before the list, so the list is rebuilt against
    ''' the updated options.
    ''' </summary>
    Public Sub RefreshList(ByVal RefreshOptionsUI As Boolean)

        If RefreshOptionsUI Then
            Me.RefreshOptionsUI()
            Me.RefreshList()
        Else
            Me.RefreshList()
        End If
    End Sub

    ''' <summary>
    ''' Handler for the shared EventFormClose of the item edit form. It refreshes the list once the
    ''' form closes.
    ''' </summary>
    Friend Sub RefreshList_frmSubEntityItemEditGallanex(ByVal form As Object, ByVal e As Gallanex.Common.Classes.CustomEntityItemEventArgs)

        Try
            ' The handler detaches itself first, so later form closes do not trigger it again. The
            ' detach still happens even if the refresh throws.
            RemoveHandler Gallanex.Common.Classes.frmSubEntityItemEditGallanex.EventFormClose, RefreshEditFormListEventHandler
            RefreshList()
        Catch ex As Exception
            ' Refresh failures are logged and not rethrown, so the closing form is not affected.
            LogError.Write(ex, "RefreshList_frmSubEntityItemEditGallanex")
        End Try
    End Sub
End Class
