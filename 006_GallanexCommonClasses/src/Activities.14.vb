' Looks up activities through the host framework by GUID, by creation date or by accessor, and
' keeps Janus GridEX columns and DataSet tables in step with each other. Each query method builds
' one sort criterion and a filter list, copies the list into an IActivityFilterCriteria array, and
' calls GetTaskListItems or GetActivityList; several fall back to GetActivityInstancesByActivityId
' when the filtered query finds nothing. The grid helpers work as a chain: SyncColumnsInGridex
' calls SyncColumnForCustomFields to add hidden columns tagged "FLD_CUSTOM", and the two
' table-sync methods then read each column's Tag to decide which DataTable column to add and with
' what type. The DataSet must already hold the "Contacts" or "Tasks" table the method indexes by
' name, or the first column access fails. Every method rethrows whatever it catches.
Imports System.Data.SqlClient

Imports Act.Framework.Activities
Imports Act.Framework.Contacts
Imports Act.Framework.MutableEntities
Imports Act.Framework.Database
Imports Act.Framework.ComponentModel
Imports Act.Framework.Histories
Imports Act.Framework
Imports Gallanex.Common.Views
Imports Act.UI.Controls
Imports Janus.Windows.GridEX
Imports Act.UI
Imports Gallanex.Common.Utilities

Partial Public Class Activities

    ''' <summary>
    ''' Returns every instance whose Guid is in the array, skipping status 0, over the framework's
    ''' full small-date range, sorted by ActivityId ascending. Recurring activities are reduced with
    ''' GetLastFuture.
    ''' </summary>
    Public Shared Function GetActivitiesByGuids(ByVal HostFramework As ActFramework, ByVal ActivityID() As Guid) As ActivityList
        ' An empty array gives Nothing rather than an empty list, so callers must test for
        ' Nothing. A Nothing array throws here on Length.
        If ActivityID.Length = 0 Then Return Nothing
        Try
            ' The min and max small date-times make the date window span the whole range, so only
            ' the Guid and status filters narrow the result.
            Dim dMin As DateTime = HostFramework.Activities.MIN_SMALL_DATE_TIME
            Dim dMax As DateTime = HostFramework.Activities.MAX_SMALL_DATE_TIME
            Dim act As ActivityFieldDescriptor = New ActivityFieldDescriptor(ActivityField.ActivityId)
            Dim sortCriteria As ActivitySortCriteria = New ActivitySortCriteria(act, System.ComponentModel.ListSortDirection.Ascending)
            Dim oArrayList As ArrayList = New ArrayList()
            Dim CustomFilter1 As ActivityInFilterCriteria = New ActivityInFilterCriteria(New ActivityFieldDescriptor(ActivityField.Guid), ActivityID)
            oArrayList.Add(CustomFilter1)
            ' Drops any activity whose Status field equals 0. The same filter is repeated in the
            ' GUID lookups below.
            Dim CustomFilter2 As ActivityComparisonFilterCriteria = New ActivityComparisonFilterCriteria(New ActivityFieldDescriptor(ActivityField.Status), ComparisonFilterCriteria.Operation.NotEqual, 0)
            oArrayList.Add(CustomFilter2)
            ' The upper bound is Count - 1, so the array has exactly Count slots. With the two
            ' criteria above, that is indices 0 and 1, which CopyTo fills in order.
            Dim FilterCriterias(oArrayList.Count - 1) As IActivityFilterCriteria
            oArrayList.CopyTo(FilterCriterias)

            Return HostFramework.Activities.GetTaskListItems(sortCriteria, FilterCriterias, dMin, dMax, FirstInstanceRestriction.GetLastFuture, False)
        Catch ex As Exception
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' Same GUID and status filters as GetActivitiesByGuids, but the caller chooses the visible
    ''' window and the recurrence restriction, and an empty result falls back to fetching the
    ''' instances directly.
    ''' </summary>
    Public Shared Function GetActivityListByGuid(ByVal HostFramework As ActFramework, ByVal ActivityID As Guid, _
                                    ByVal VisibleStartDate As DateTime, ByVal VisibleEndDate As DateTime, _
                                    ByVal iFirstOccuranceRestriction As FirstInstanceRestriction) As ActivityList
        Try
            Dim TaskList As ActivityList
            Dim dVisibleStartDate As DateTime = VisibleStartDate
            Dim dVisibleEndDate As DateTime = VisibleEndDate
            Dim act As ActivityFieldDescriptor = New ActivityFieldDescriptor(ActivityField.ActivityId)
            Dim sortCriteria As ActivitySortCriteria = New ActivitySortCriteria(act, System.ComponentModel.ListSortDirection.Ascending)
            Dim oArrayList As ArrayList = New ArrayList()
            Dim filter As ActivityInFilterCriteria = New ActivityInFilterCriteria(New ActivityFieldDescriptor(ActivityField.Guid), New Guid() {ActivityID})
            oArrayList.Add(filter)
            Dim CustomFilter2 As ActivityComparisonFilterCriteria = New ActivityComparisonFilterCriteria(New ActivityFieldDescriptor(ActivityField.Status), ComparisonFilterCriteria.Operation.NotEqual, 0)
            oArrayList.Add(CustomFilter2)
            Dim FilterCriterias(oArrayList.Count - 1) As IActivityFilterCriteria
            oArrayList.CopyTo(FilterCriterias)

            TaskList = HostFramework.Activities.GetTaskListItems(sortCriteria, FilterCriterias, dVisibleStartDate, dVisibleEndDate, iFirstOccuranceRestriction, False)
            ' The fallback is given only the GUID, with no date window or status filter. An
            ' activity outside the window, or with status 0, can still come back here.
            If TaskList.Count = 0 Then
                TaskList = HostFramework.Activities.GetActivityInstancesByActivityId(New Guid() {ActivityID})
            End If

            Return TaskList
        Catch ex As Exception
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' Finds the most recently created activity whose StartDate lies between startDate and EndDate.
    ''' The filter is on StartDate, but the sort is CreateDate descending, so item 0 is the newest
    ''' creation within that start range.
    ''' </summary>
    Public Shared Function GetLastActivityCreatedDate(ByVal HostFramework As ActFramework, ByVal startDate As Date, ByVal EndDate As Date) As Activity
        Try
            Dim TaskList As ActivityList

            Dim act2 As ActivityFieldDescriptor = New ActivityFieldDescriptor(ActivityField.CreateDate)
            Dim act As ActivityFieldDescriptor = New ActivityFieldDescriptor(ActivityField.StartDate)
            Dim sortCriteria As ActivitySortCriteria = New ActivitySortCriteria(act2, System.ComponentModel.ListSortDirection.Descending)
            Dim oArrayList As ArrayList = New ArrayList()

            Dim filter_ As ActivityDateFilterCriteria = New ActivityDateFilterCriteria(act, startDate, EndDate)
            oArrayList.Add(filter_)

            Dim FilterCriterias(oArrayList.Count - 1) As IActivityFilterCriteria
            oArrayList.CopyTo(FilterCriterias)

            ' The same dates bound the query window. NoRepeating is passed so that one activity is
            ' not returned as several occurrences.
            TaskList = HostFramework.Activities.GetTaskListItems(sortCriteria, FilterCriterias, startDate, EndDate, FirstInstanceRestriction.NoRepeating, False)

            ' No match gives Nothing rather than an exception from indexing an empty list.
            If TaskList.Count = 0 Then Return Nothing
            Return TaskList(0) 'Last created

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Finds the most recently created activity whose CreateDate falls within thirty days either
    ''' side of today.
    ''' </summary>
    Public Shared Function GetLastActivityCreated(ByVal HostFramework As ActFramework) As Activity
        Try
            Dim TaskList As ActivityList
            ' Now.Date drops the time of day, so the window runs from midnight thirty days ago to
            ' midnight thirty days ahead. Anything created earlier today is inside it.
            Dim dMin As DateTime = Now.Date.AddDays(-30)
            Dim dMax As DateTime = Now.Date.AddDays(30)

            Dim act2 As ActivityFieldDescriptor = New ActivityFieldDescriptor(ActivityField.CreateDate)
            Dim sortCriteria As ActivitySortCriteria = New ActivitySortCriteria(act2, System.ComponentModel.ListSortDirection.Descending)
            Dim oArrayList As ArrayList = New ArrayList()

            ' Unlike GetLastActivityCreatedDate, the date filter here is on CreateDate itself, the
            ' same field used for sorting.
            Dim filter_ As ActivityDateFilterCriteria = New ActivityDateFilterCriteria(act2, dMin, dMax)
            oArrayList.Add(filter_)

            Dim FilterCriterias(oArrayList.Count - 1) As IActivityFilterCriteria
            oArrayList.CopyTo(FilterCriterias)

            TaskList = HostFramework.Activities.GetTaskListItems(sortCriteria, FilterCriterias, dMin, dMax, FirstInstanceRestriction.NoRepeating, False)

            If TaskList.Count = 0 Then Return Nothing
            Return TaskList(0) 'Last created

        Catch ex As Exception
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' Fetches one activity by GUID over the full date range, falling back to a direct instance
    ''' lookup. When lIsOrganizers is True, it prefers the organizer's instance among several.
    ''' </summary>
    Public Shared Function GetActivityByGuid(ByVal HostFramework As ActFramework, ByVal ActivityID As Guid, ByVal iFirstOccuranceRestriction As FirstInstanceRestriction, ByVal lIsOrganizers As Boolean) As Activity
        Try
            Dim TaskList As ActivityList
            Dim dVisibleStartDate As DateTime = HostFramework.Activities.MIN_SMALL_DATE_TIME
            Dim dVisibleEndDate As DateTime = HostFramework.Activities.MAX_SMALL_DATE_TIME
            Dim act As ActivityFieldDescriptor = New ActivityFieldDescriptor(ActivityField.ActivityId)
            Dim sortCriteria As ActivitySortCriteria = New ActivitySortCriteria(act, System.ComponentModel.ListSortDirection.Ascending)
            Dim oArrayList As ArrayList = New ArrayList()
            Dim filter As ActivityInFilterCriteria = New ActivityInFilterCriteria(New ActivityFieldDescriptor(ActivityField.Guid), New Guid() {ActivityID})
            oArrayList.Add(filter)
            Dim CustomFilter2 As ActivityComparisonFilterCriteria = New ActivityComparisonFilterCriteria(New ActivityFieldDescriptor(ActivityField.Status), ComparisonFilterCriteria.Operation.NotEqual, 0)
            oArrayList.Add(CustomFilter2)
            Dim FilterCriterias(oArrayList.Count - 1) As IActivityFilterCriteria
            oArrayList.CopyTo(FilterCriterias)

            TaskList = HostFramework.Activities.GetTaskListItems(sortCriteria, FilterCriterias, dVisibleStartDate, dVisibleEndDate, iFirstOccuranceRestriction, False)
            If TaskList.Count = 0 Then
                TaskList = HostFramework.Activities.GetActivityInstancesByActivityId(New Guid() {ActivityID})
            End If
            ' With lIsOrganizers False, the first pass returns TaskList(0) immediately. With True,
            ' it returns the first instance flagged IsOrganizersInstance. If none is flagged, the
            ' loop ends and the code below takes over.
            For Each oAct As Activity In TaskList
                If lIsOrganizers Then
                    If oAct.IsOrganizersInstance Then
                        Return oAct
                    End If
                Else
                    Return TaskList(0)
                End If
            Next
            ' Reached when the list is empty, or when no instance is the organizer's. In the
            ' second case, the first instance is returned anyway.
            If TaskList.Count = 0 Then Return Nothing
            Return TaskList(0)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Fetches an activity by GUID within the caller's window through GetActivityList, with no
    ''' fallback lookup. It prefers the instance whose AccessorId matches the given contact's ID.
    ''' </summary>
    Public Shared Function GetActivityByGuid(ByVal HostFramework As ActFramework, ByVal ActivityID As Guid, ByVal cUser As Contact, ByVal VisibleStartDate As DateTime, ByVal VisibleEndDate As DateTime) As Activity
        Try
            Dim TaskList As ActivityList
            Dim dVisibleStartDate As DateTime = VisibleStartDate
            Dim dVisibleEndDate As DateTime = VisibleEndDate
            Dim act As ActivityFieldDescriptor = New ActivityFieldDescriptor(ActivityField.ActivityId)
            Dim sortCriteria As ActivitySortCriteria = New ActivitySortCriteria(act, System.ComponentModel.ListSortDirection.Ascending)
            Dim oArrayList As ArrayList = New ArrayList()
            Dim filter As ActivityInFilterCriteria = New ActivityInFilterCriteria(New ActivityFieldDescriptor(ActivityField.Guid), New Guid() {ActivityID})
            oArrayList.Add(filter)
            Dim CustomFilter2 As ActivityComparisonFilterCriteria = New ActivityComparisonFilterCriteria(New ActivityFieldDescriptor(ActivityField.Status), ComparisonFilterCriteria.Operation.NotEqual, 0)
            oArrayList.Add(CustomFilter2)
            Dim FilterCriterias(oArrayList.Count - 1) As IActivityFilterCriteria
            oArrayList.CopyTo(FilterCriterias)

            TaskList = HostFramework.Activities.GetActivityList(sortCriteria, FilterCriterias, dVisibleStartDate, dVisibleEndDate)
            ' An empty list returns Nothing before cUser is touched, so a Nothing contact only
            ' fails when something matched.
            If TaskList.Count = 0 Then Return Nothing
            For Each oAct As Activity In TaskList
                ' The IDs are compared as strings. If no instance belongs to the contact, the loop
                ' finishes and the first instance is returned instead.
                If oAct.AccessorId.ToString <> cUser.ID.ToString Then Continue For
                Return oAct
            Next
            Return TaskList(0)
        Catch ex As Exception
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' Makes sure the grid's root table has one column each for Groups, Companies, Opportunities,
    ''' Activities, Histories and Notes. Missing ones are added hidden but offered in the field
    ''' chooser.
    ''' </summary>
    Public Shared Sub SyncColumnForCustomFields(ByVal mGrid As Janus.Windows.GridEX.GridEX)
        Try
            Dim lGroupExists As Boolean = False
            Dim lCompaniesExists As Boolean = False
            Dim lOpportunitiesExists As Boolean = False
            Dim lActivitiesExists As Boolean = False
            Dim lHistoriesExists As Boolean = False
            Dim lNotesExists As Boolean = False
            Dim mCol As GridEXColumn
            ' The names are matched on DataMember without regard to case, so an existing "groups"
            ' column stops a second "Groups" column from being added.
            For Each mCol In mGrid.RootTable.Columns
                If mCol.DataMember.ToUpper = "Groups".ToUpper Then lGroupExists = True
                If mCol.DataMember.ToUpper = "Companies".ToUpper Then lCompaniesExists = True
                If mCol.DataMember.ToUpper = "Opportunities".ToUpper Then lOpportunitiesExists = True
                If mCol.DataMember.ToUpper = "Activities".ToUpper Then lActivitiesExists = True
                If mCol.DataMember.ToUpper = "Histories".ToUpper Then lHistoriesExists = True
                If mCol.DataMember.ToUpper = "Notes".ToUpper Then lNotesExists = True
            Next
            If Not lGroupExists Then
                Dim oCol As GridEXColumn = New GridEXColumn
                oCol.Caption = "Groups"
                oCol.DataMember = "Groups"
                oCol.Key = "Groups"
                ' The FLD_CUSTOM tag is what SyncContactsTableWithGridEx and
                ' SyncTasksTableWithGridEx look for to give this column a String column in the
                ' DataSet.
                oCol.Tag = "FLD_CUSTOM"
                oCol.ShowInFieldChooser = True
                oCol.Visible = False
                mGrid.RootTable.Columns.Add(oCol)
            End If
            If Not lCompaniesExists Then
                Dim oCol As GridEXColumn = New GridEXColumn
                oCol.Caption = "Companies"
                oCol.DataMember = "Companies"
                oCol.Key = "Companies"
                oCol.Tag = "FLD_CUSTOM"
                oCol.ShowInFieldChooser = True
                oCol.Visible = False
                mGrid.RootTable.Columns.Add(oCol)
            End If
            If Not lOpportunitiesExists Then
                Dim oCol As GridEXColumn = New GridEXColumn
                oCol.Caption = "Opportunities"
                oCol.DataMember = "Opportunities"
                oCol.Key = "Opportunities"
                oCol.Tag = "FLD_CUSTOM"
                oCol.ShowInFieldChooser = True
                ' Only the Opportunities column is allowed up to five lines per cell.
                oCol.MaxLines = 5
                oCol.Visible = False
                mGrid.RootTable.Columns.Add(oCol)
            End If
            If Not lActivitiesExists Then
                Dim oCol As GridEXColumn = New GridEXColumn
                oCol.Caption = "Activities"
                oCol.DataMember = "Activities"
                oCol.Key = "Activities"
                oCol.Tag = "FLD_CUSTOM"
                oCol.ShowInFieldChooser = True
                oCol.Visible = False
                mGrid.RootTable.Columns.Add(oCol)
            End If
            If Not lHistoriesExists Then
                Dim oCol As GridEXColumn = New GridEXColumn
                oCol.Caption = "Histories"
                oCol.DataMember = "Histories"
                oCol.Key = "Histories"
                oCol.Tag = "FLD_CUSTOM"
                oCol.ShowInFieldChooser = True
                oCol.Visible = False
                mGrid.RootTable.Columns.Add(oCol)
            End If
            If Not lNotesExists Then
                Dim oCol As GridEXColumn = New GridEXColumn
                oCol.Caption = "Notes"
                oCol.DataMember = "Notes"
                oCol.Key = "Notes"
                oCol.Tag = "FLD_CUSTOM"
                oCol.ShowInFieldChooser = True
                oCol.Visible = False
                mGrid.RootTable.Columns.Add(oCol)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when no column with the given DataMember existed at the start, and then runs
    ''' SyncColumnForCustomFields to add the standard custom columns.
    ''' </summary>
    Public Shared Function SyncColumnsInGridex(ByVal sColumnDataMember As String, ByVal mGrid As Janus.Windows.GridEX.GridEX) As Boolean
        Try
            Dim lColumnAdded As Boolean = False
            Dim lColumnExists As Boolean = False
            For Each mCol As GridEXColumn In mGrid.RootTable.Columns
                ' This check is exact and case-sensitive, unlike the upper-cased comparison in
                ' SyncColumnForCustomFields.
                If mCol.DataMember = sColumnDataMember Then
                    lColumnExists = True
                    Exit For
                End If
            Next
            If Not lColumnExists Then
                ' The flag is set before the sync runs. The method returns True even when
                ' sColumnDataMember is not one of the six names that sync can add, so the column
                ' may still be absent afterwards.
                lColumnAdded = True
                SyncColumnForCustomFields(mGrid)
                For Each mCol As GridEXColumn In mGrid.RootTable.Columns
                    If mCol.DataMember = sColumnDataMember Then
                        lColumnExists = True
                        Exit For
                    End If
                Next
            End If
            Return lColumnAdded
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Adds a column to the "Contacts" table for each column of the grid's first child table that
    ''' is visible or named in sDataMembers. Only columns tagged FLD_CUSTOM, WEB_SERVICE or
    ''' TBL_CONTACT get a column, and existing columns are left as they are.
    ''' </summary>
    Public Shared Sub SyncContactsTableWithGridEx(ByVal HostFramework As ActFramework, ByVal m_gridEx As Janus.Windows.GridEX.GridEX, ByVal dsTasks As DataSet, ByVal sDataMembers As String)
        Try
            ' The child-table count is used as a Boolean, so any nonzero count enters the block
            ' and zero skips the method.
            If m_gridEx.RootTable.ChildTables.Count Then
                For Each mCol As GridEXColumn In m_gridEx.RootTable.ChildTables(0).Columns
                    ' IndexOf is a substring test, so sDataMembers "Home Fax" also selects a
                    ' column whose DataMember is "Fax". An empty DataMember matches any string.
                    If mCol.Visible Or sDataMembers.IndexOf(mCol.DataMember) > -1 Then
                        Select Case mCol.Tag
                            Case "FLD_CUSTOM"
                                If dsTasks.Tables("Contacts").Columns(mCol.DataMember) Is Nothing Then dsTasks.Tables("Contacts").Columns.Add(mCol.DataMember, Type.GetType("System.String"))
                            Case "WEB_SERVICE"
                                If dsTasks.Tables("Contacts").Columns(mCol.DataMember) Is Nothing Then dsTasks.Tables("Contacts").Columns.Add(mCol.DataMember, Type.GetType("System.String"))
                            Case "TBL_CONTACT"
                                ' The column keeps the grid's DataMember as its name. Its type
                                ' comes from the contact field, resolved by Type.GetType on the
                                ' full name; when that gives Nothing, as for System.Drawing.Image
                                ' outside mscorlib and the calling assembly, it falls back to
                                ' Object.
                                Dim oFld As ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByDataMember(HostFramework, mCol.DataMember)
                                If Not oFld Is Nothing Then
                                    If dsTasks.Tables("Contacts").Columns(mCol.DataMember) Is Nothing Then
                                        If dsTasks.Tables("Contacts").Columns(mCol.DataMember) Is Nothing Then dsTasks.Tables("Contacts").Columns.Add(mCol.DataMember, If(Type.GetType(oFld.PropertyType.FullName), Type.GetType("System.Object")))
                                    End If
                                End If
                        End Select
                    End If
                Next
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Adds the "Tasks" table columns needed by the grid's root-table columns, using the same Tag
    ''' rules as SyncContactsTableWithGridEx. It then adds a fixed set of activity and history
    ''' columns, and one "HISTORY "-prefixed column per history field descriptor.
    ''' </summary>
    Public Shared Sub SyncTasksTableWithGridEx(ByVal HostFramework As ActFramework, ByVal m_gridEx As Janus.Windows.GridEX.GridEX, ByVal dsTasks As DataSet, ByVal sDataMembers As String)
        Try
            Dim oFld As ContactFieldDescriptor
            For Each mCol As GridEXColumn In m_gridEx.RootTable.Columns
                ' A Nothing Tag is replaced with an empty string so that ToString below works.
                ' This changes the grid's own column, and such columns fall through every Case.
                If mCol.Tag Is Nothing Then mCol.Tag = ""
                If mCol.Visible Or sDataMembers.IndexOf(mCol.DataMember) > -1 Then
                    Select Case mCol.Tag.ToString
                        Case "FLD_CUSTOM"
                            If dsTasks.Tables("Tasks").Columns(mCol.DataMember) Is Nothing Then dsTasks.Tables("Tasks").Columns.Add(mCol.DataMember, Type.GetType("System.String"))
                        Case "WEB_SERVICE"
                            If dsTasks.Tables("Tasks").Columns(mCol.DataMember) Is Nothing Then dsTasks.Tables("Tasks").Columns.Add(mCol.DataMember, Type.GetType("System.String"))
                        Case "TBL_CONTACT"
                            ' Here the contact field is found by display name, and the new column
                            ' is named by the field's DisplayName rather than the grid's
                            ' DataMember.
                            oFld = Contacts.GetContactFieldDescriptorByDisplayName(HostFramework, mCol.DataMember)
                            If Not oFld Is Nothing Then
                                If dsTasks.Tables("Tasks").Columns(oFld.DisplayName) Is Nothing Then
                                    If dsTasks.Tables("Tasks").Columns(oFld.DisplayName) Is Nothing Then
                                        ' Image fields are mapped to Object explicitly. Other
                                        ' types that Type.GetType cannot resolve from a bare full
                                        ' name get Object through the branch below.
                                        If oFld.PropertyType.FullName = "System.Drawing.Image" Then
                                            dsTasks.Tables("Tasks").Columns.Add(oFld.DisplayName, Type.GetType("System.Object"))
                                        Else
                                            If Not Type.GetType(oFld.PropertyType.FullName) Is Nothing Then
                                                dsTasks.Tables("Tasks").Columns.Add(oFld.DisplayName, Type.GetType(oFld.PropertyType.FullName))
                                            Else
                                                dsTasks.Tables("Tasks").Columns.Add(oFld.DisplayName, Type.GetType("System.Object"))
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                    End Select
                End If
            Next
            ' These fixed columns are added before the descriptor loop. A history field whose
            ' display name is Type, Details, CreateDate, CreateUserName or Regarding therefore
            ' keeps the type given here.
            If dsTasks.Tables("Tasks").Columns("ACTIVITY DurationValueHours") Is Nothing Then
                dsTasks.Tables("Tasks").Columns.Add("ACTIVITY DurationValueHours", Type.GetType("System.Int32"))
            End If
            If dsTasks.Tables("Tasks").Columns("HISTORY Type") Is Nothing Then
                dsTasks.Tables("Tasks").Columns.Add("HISTORY Type", Type.GetType("System.String"))
            End If
            If dsTasks.Tables("Tasks").Columns("HISTORY Type Description") Is Nothing Then
                dsTasks.Tables("Tasks").Columns.Add("HISTORY Type Description", Type.GetType("System.String"))
            End If
            If dsTasks.Tables("Tasks").Columns("HISTORY Details") Is Nothing Then
                dsTasks.Tables("Tasks").Columns.Add("HISTORY Details", Type.GetType("System.String"))
            End If
            If dsTasks.Tables("Tasks").Columns("HISTORY CreateDate") Is Nothing Then
                dsTasks.Tables("Tasks").Columns.Add("HISTORY CreateDate", Type.GetType("System.DateTime"))
            End If
            If dsTasks.Tables("Tasks").Columns("HISTORY CreateUserName") Is Nothing Then
                dsTasks.Tables("Tasks").Columns.Add("HISTORY CreateUserName", Type.GetType("System.String"))
            End If
            If dsTasks.Tables("Tasks").Columns("HISTORY Regarding") Is Nothing Then
                dsTasks.Tables("Tasks").Columns.Add("HISTORY Regarding", Type.GetType("System.String"))
            End If
            ' Each descriptor is cast to HistoryFieldDescriptor by the For Each. Its ACTFieldType
            ' picks a CLR type name, and any type not listed falls to String.
            Dim cHistoryDescriptors() As DBFieldDescriptor = HostFramework.Histories.GetFieldDescriptors()
            For Each oHis As HistoryFieldDescriptor In cHistoryDescriptors
                If dsTasks.Tables("Tasks").Columns("HISTORY " & oHis.DisplayName) Is Nothing Then
                    Dim sVal As String = String.Empty
                    Select Case oHis.ACTFieldType
                        Case FieldDataType.DateTime
                            sVal = "System.DateTime"
                        Case FieldDataType.Decimal
                            sVal = "System.Decimal"
                        Case FieldDataType.Character
                            sVal = "System.String"
                        Case FieldDataType.Currency
                            sVal = "System.Decimal"
                        Case FieldDataType.Date
                            sVal = "System.DateTime"
                        Case FieldDataType.AnnualEvent
                            sVal = "System.DateTime"
                        Case FieldDataType.Percent
                            sVal = "System.Decimal"
                        Case FieldDataType.Memo
                            sVal = "System.String"
                        Case FieldDataType.InitialCaps
                            sVal = "System.String"
                        Case FieldDataType.Lowercase
                            sVal = "System.String"
                        Case FieldDataType.Phone
                            sVal = "System.String"
                        Case FieldDataType.Number
                            sVal = "System.Int32"
                        Case FieldDataType.URL
                            sVal = "System.String"
                        Case FieldDataType.Picture
                            sVal = "System.Object"
                        Case FieldDataType.Time
                            sVal = "System.DateTime"
                        Case FieldDataType.Uppercase
                            sVal = "System.String"
                        Case FieldDataType.Email
                            sVal = "System.String"
                        Case FieldDataType.YesNo
                            sVal = "System.Boolean"
                        Case Else
                            sVal = "System.String"
                    End Select
                    ' These three names are forced to Guid whatever their field type. Size is
                    ' forced to String.
                    If oHis.DisplayName = "ManageUserID" Or oHis.DisplayName = "CreateUserID" Or oHis.DisplayName = "EditUserID" Then
                        sVal = "System.Guid"
                    End If
                    If oHis.DisplayName = "Size" Then
                        sVal = "System.String"
                    End If
                    ' Every name chosen above is an mscorlib type, so Type.GetType resolves it
                    ' without an assembly-qualified name.
                    dsTasks.Tables("Tasks").Columns.Add("HISTORY " & oHis.DisplayName, Type.GetType(sVal))
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub


End Class
