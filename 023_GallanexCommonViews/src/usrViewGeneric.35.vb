' Fills the grid's data sets for a generic entity view from the host framework's objects, not from
' SQL: activities come from the current activity list and library documents from history records.
' The activity builder first extends the table schema to cover the grid's visible columns. It then
' adds one row per activity that passes the preference checks, and finally reapplies the grid's
' filter row as a DataView filter. The document builder queries histories for the current contact
' or opportunity and copies each document's properties into a row. RefreshList checks per-view
' preferences before a full refresh, and the edit-form close handler unhooks itself before
' refreshing.
Imports System.ComponentModel
Imports System.IO
Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.Framework.CustomEntities
Imports Act.Framework.Database
Imports Act.Framework.Histories
Imports Janus.Windows.GridEX

Partial Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Builds one table named EntityItems in which each row holds its Activity object in
    ''' ACTActivity plus, outside virtual mode, the values the grid shows. The caller gets a table
    ''' with schema but no rows when no activity list is loaded, a filtered copy when the grid has
    ''' an active filter, and a DataSet with no tables if anything throws.
    ''' </summary>
    Private Function GetCustomDataSetActivities(ByVal WhereStringForOneRecord As String) As DataSet
        Try
            Dim dsData As New DataSet
            ' The base schema comes from the activity field descriptors. Columns for visible grid
            ' columns the base lacks are appended below, so the row-filling code can write to
            ' them.
            dsData.Tables.Add(Classes.Activities.GetDataTableFromFieldDescriptors(HostFramework, "EntityItems"))
            ' With no list loaded the caller still receives the schema, so the grid's column
            ' bindings have columns to bind to.
            If CurrentActivityList Is Nothing Then
                Return dsData
            End If

            Dim showOutlookTasks As Boolean = False
            Dim includeProject As Boolean = False
            Dim includeExtended As Boolean = False
            ' Only the exact string "TRUE" turns this on. Any other value, including an empty one,
            ' makes the loop below drop activities with a nonzero SourceId.
            showOutlookTasks = CBool(IIf(PreferencesEntity.GetValue("TaskList.Show.OutlookTasks") = "TRUE", True, False))

            Dim hourFormat As Integer = 0
            ' Only the strings "0" to "3" pass through as their number; anything else, such as "4"
            ' or an empty value, falls back to 0. The result is handed to the row populator.
            Select Case Preferences.GetValue("Calendar.HourFormat")
                Case "0"
                    hourFormat = 0
                Case "1"
                    hourFormat = 1
                Case "2"
                    hourFormat = 2
                Case "3"
                    hourFormat = 3
                Case Else
                    hourFormat = 0
            End Select

            ' Either manager may be Nothing when the view has no such sub-entity, and each check
            ' below tests for that before reading the manager's entity name.
            Dim managerExtended As CustomSubEntityManager(Of Classes.CustomSubEntityGallanex) = EntityManagerExtended
            Dim managerProject As CustomSubEntityManager(Of Classes.CustomSubEntityGallanex) = EntityManagerProject

            ' One pass over the grid's columns does two jobs. It decides whether per-activity
            ' sub-entity lookups are needed at all, and it adds any bound column the base schema
            ' lacks so that later writes to that column have a target.
            For Each column As GridEXColumn In usrGridExGeneric.GridEX.RootTable.Columns
                If column.Visible Then
                    If managerExtended IsNot Nothing Then
                        ' This is a substring match on the data member, so any visible column
                        ' whose member contains the entity name turns on the extended lookup for
                        ' every activity.
                        If column.DataMember.Contains(EntityManagerExtended.ManagedEntity.Name) Then includeExtended = True
                    End If
                    If managerProject IsNot Nothing Then
                        If column.DataMember.Contains(EntityManagerProject.ManagedEntity.Name) Then includeProject = True
                    End If
                    ' Columns already in the schema keep their existing type, and columns with no
                    ' Tag are never added here.
                    If Not dsData.Tables(0).Columns.Contains(column.DataMember) Then
                        If column.Tag IsNot Nothing Then
                            Dim typeName As String = String.Empty
                            ' Each tag kind gets its column type a different way: a field
                            ' descriptor by its data type code, a plain string as text, and any
                            ' other object through a late-bound ACTFieldType member that uses the
                            ' same code table.
                            If TypeOf column.Tag Is FieldDescriptor Then
                                Select Case column.Tag.fielddataType
                                    Case CType(13, FieldDataType)
                                        typeName = "System.DateTime"
                                    Case CType(15, FieldDataType)
                                        typeName = "System.Decimal"
                                    Case CType(1, FieldDataType)
                                        typeName = "System.String"
                                    Case CType(8, FieldDataType)
                                        typeName = "System.Decimal"
                                    Case CType(10, FieldDataType)
                                        typeName = "System.DateTime"
                                    Case CType(12, FieldDataType)
                                        typeName = "System.DateTime"
                                    Case CType(9, FieldDataType)
                                        typeName = "System.Decimal"
                                    Case CType(16, FieldDataType)
                                        typeName = "System.String"
                                    Case CType(2, FieldDataType)
                                        typeName = "System.String"
                                    Case CType(3, FieldDataType)
                                        typeName = "System.String"
                                    Case CType(5, FieldDataType)
                                        typeName = "System.String"
                                    Case CType(7, FieldDataType)
                                        typeName = "System.Int32"
                                    Case CType(17, FieldDataType)
                                        typeName = "System.String"
                                    Case CType(14, FieldDataType)
                                        typeName = "System.Object"
                                    Case CType(11, FieldDataType)
                                        typeName = "System.DateTime"
                                    Case CType(4, FieldDataType)
                                        typeName = "System.String"
                                    Case CType(6, FieldDataType)
                                        typeName = "System.String"
                                    Case CType(0, FieldDataType)
                                        typeName = "System.Boolean"
                                    ' Codes not listed default to text, so the column is still
                                    ' created.
                                    Case Else
                                        typeName = "System.String"
                                End Select
                            ElseIf TypeOf column.Tag Is String Then
                                typeName = "System.String"
                            Else
                                ' This is late-bound access. A tag object without an ACTFieldType
                                ' member raises here, and the outer handler logs the error and
                                ' returns an empty DataSet.
                                Select Case column.Tag.ACTFieldType
                                    Case CType(13, FieldDataType)
                                        typeName = "System.DateTime"
                                    Case CType(15, FieldDataType)
                                        typeName = "System.Decimal"
                                    Case CType(1, FieldDataType)
                                        typeName = "System.String"
                                    Case CType(8, FieldDataType)
                                        typeName = "System.Decimal"
                                    Case CType(10, FieldDataType)
                                        typeName = "System.DateTime"
                                    Case CType(12, FieldDataType)
                                        typeName = "System.DateTime"
                                    Case CType(9, FieldDataType)
                                        typeName = "System.Decimal"
                                    Case CType(16, FieldDataType)
                                        typeName = "System.String"
                                    Case CType(2, FieldDataType)
                                        typeName = "System.String"
                                    Case CType(3, FieldDataType)
                                        typeName = "System.String"
                                    Case CType(5, FieldDataType)
                                        typeName = "System.String"
                                    Case CType(7, FieldDataType)
                                        typeName = "System.Int32"
                                    Case CType(17, FieldDataType)
                                        typeName = "System.String"
                                    Case CType(14, FieldDataType)
                                        typeName = "System.Object"
                                    Case CType(11, FieldDataType)
                                        typeName = "System.DateTime"
                                    Case CType(4, FieldDataType)
                                        typeName = "System.String"
                                    Case CType(6, FieldDataType)
                                        typeName = "System.String"
                                    Case CType(0, FieldDataType)
                                        typeName = "System.Boolean"
                                    Case Else
                                        typeName = "System.String"
                                End Select
                            End If
                            ' Every name in the tables above is a core runtime type, so
                            ' Type.GetType resolves each branch to a real type.
                            dsData.Tables(0).Columns.Add(column.DataMember, Type.GetType(typeName))
                        End If
                    End If
                End If
            Next

            Dim parentIdDescriptor As CustomEntityFieldDescriptor = Nothing
            ' The parent-ID descriptor is looked up once and reused for every activity's
            ' extended-entity lookup.
            If managerExtended IsNot Nothing Then parentIdDescriptor = Classes.CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", managerExtended)

            Dim showUserData As Boolean = False
            ' The key is built from the current view and tab modes, so each view and tab pair
            ' keeps its own setting; only "TRUE" enables it.
            If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Show.TaskList.UserData") = "TRUE" Then showUserData = True

            Dim useDynamicMemberships As Boolean = False
            If Preferences.GetValue("UseDynamicMemberships") = "TRUE" Then
                useDynamicMemberships = True
            Else
                useDynamicMemberships = False
            End If

            If CurrentActivityList IsNot Nothing Then
                Dim activityCount As Integer = 0
                For Each currentActivity As Activity In CurrentActivityList
                    activityCount += 1
                    Dim includeActivity As Boolean = True
                    ' With the preference off, only activities whose SourceId is zero are kept.
                    If Not showOutlookTasks Then includeActivity = (currentActivity.SourceId = 0)
                    If includeActivity Then
                        Dim includeInvitation As Boolean = True
                        ' In view mode 0, activities with any nonzero invitation status are
                        ' skipped.
                        If EntityViewMode = 0 And currentActivity.InvitationStatus <> 0 Then includeInvitation = False
                        If includeInvitation Then
                            Dim row As DataRow = dsData.Tables(0).NewRow
                            ' The Activity object itself is stored so that code using the table
                            ' can reach the source record from a row.
                            row("ACTActivity") = currentActivity
                            ' In virtual mode, rows carry only that object; the field values below
                            ' are filled only when not in virtual mode.
                            If Not VirtualMode Then
                                Dim projectEntity As Classes.CustomSubEntityGallanex = Nothing
                                ' The project and extended lookups run for an activity only when a
                                ' visible column needs them, as found in the column pass.
                                If includeProject Then projectEntity = Classes.CustomSubEntityRelations.getProjectSubEntity(HostApplication, HostFramework, EntityDataMode, EntityManagerProject, EntityManagerRelation, currentActivity)
                                Dim extendedEntity As Classes.CustomSubEntityGallanex = Nothing
                                If includeExtended Then extendedEntity = Classes.CustomSubEntityRelations.getActivityExtenedEntity(HostFramework, EntityDataMode, currentActivity, EntityManagerExtended, EntityManagerRelation, parentIdDescriptor)
                                Classes.Activities.PopulateActivityRowGridExV5(HostFramework, row, currentActivity, usrGridExGeneric.GridEX, projectEntity, EntityManagerProject, extendedEntity, EntityManagerExtended, RTFTextBox, hourFormat, showUserData, useDynamicMemberships)
                                ' These assignments run after the populator, so these fixed
                                ' columns end up with the activity's own values whatever the
                                ' populator wrote to them.
                                row("ACTIVITY START_DATE_TIME") = currentActivity.OccurTime
                                row("START_DATE_TIME") = currentActivity.OccurTime
                                row("PRIORITY") = currentActivity.PriorityName
                                row("ACTIVITY_TYPE") = currentActivity.TypeName
                                row("CREATE_DATE") = currentActivity.CreateDate
                                row("EDIT_DATE") = currentActivity.EditDate
                                row("END_DATE_TIME") = currentActivity.OccurEndTime
                                row("IS_CLEARED") = currentActivity.IsCleared
                                row("TIMELESS") = currentActivity.IsTimeless
                                row("LAST_EDITED_BY") = currentActivity.ScheduledFor
                                row("ORGANIZER") = currentActivity.Organizer
                                row("IS_PRIVATE") = currentActivity.IsPrivate
                                row("RECORD_CREATOR") = currentActivity.ScheduledBy
                            End If
                            dsData.Tables(0).Rows.Add(row)
                        End If
                    End If
                Next
            End If

            ' A nonzero filter mode means the grid is filtering. Because the table is rebuilt on
            ' every refresh, the grid's filter row is converted into a RowFilter expression and
            ' applied to the new data here.
            Dim isFiltered As Boolean = usrGridExGeneric.GridEX.FilterMode <> 0
            Dim filterPanelVisible As Boolean = uiPanelFilter.Visible
            If isFiltered Then
                usrGridExGeneric.GridEX.Row = -3
                Dim filterString As String = ConvertFilterRowToStringDataSet(usrGridExGeneric.GridEX)
                Dim filteredView As New DataView(dsData.Tables(0))
                filteredView.RowFilter = filterString
                Dim dsFiltered As New DataSet
                ' ToTable copies only the rows that pass the filter into a new table in a new
                ' DataSet, and dsData itself is left unchanged.
                dsFiltered.Tables.Add(filteredView.ToTable)
                Return dsFiltered
            End If

            Return dsData
        Catch ex As Exception
            ' Logs the error together with the current SQL select, from, where and order parts,
            ' then falls through to return a DataSet with no tables.
            LogErrorRefreshData(ex, EntityDataMode, SQLCurrentSelect, SQLCurrentFrom, SQLCurrentWhere, SQLCurrentOrder)
        End Try
        Return New DataSet
    End Function

    ''' <summary>
    ''' Builds the EntityItems table of library documents stored as history records on the current
    ''' contact or opportunity. Other detail views get the schema with no rows, and an error during
    ''' the fetch leaves whatever rows were added before it.
    ''' </summary>
    Private Function GetCustomDataSetDocuments(ByVal WhereStringForOneRecord As String) As DataSet
        Try
            Dim dsData As New DataSet
            dsData.Tables.Add(Classes.Documents.GetDataTableFromFieldDescriptors(HostFramework, "EntityItems"))
            Dim documentCount As Integer = 0
            Dim firstLoad As Boolean = True

            Dim typeDescriptor As New HistoryFieldDescriptor(CType(0, HistoryField))
            Dim filterList As New ArrayList
            Dim filters(0) As IFilterCriteria
            ' Restricts the history query to the type named "Library Document". The loop below
            ' checks the same name again on each item.
            Dim typeFilter As New ComparisonFilterCriteria(typeDescriptor, CType(0, ComparisonFilterCriteria.Operation), "Library Document")
            filterList.Add(typeFilter)
            ' filters and sorts are declared with upper bound 0, so each array holds exactly one
            ' element, copied from its list.
            filterList.CopyTo(filters)

            Dim sorts(0) As HistorySortCriteria
            Dim sortList As New ArrayList
            ' The default sort is creation date, ascending.
            Dim sortField As HistoryFieldDescriptor = Classes.Histories.GetHistoryFieldDescriptorByANY("CREATE_DATE", HostFramework)
            If CurrentHistorySort IsNot Nothing Then sortField = CType(CurrentHistorySort(0).Property, HistoryFieldDescriptor)
            Dim sortCriteria As New HistorySortCriteria(sortField, ListSortDirection.Ascending)
            ' When a saved sort exists, its first entry supplies both the field and the direction.
            ' If building that criteria throws, the error is ignored and the ascending criteria on
            ' the same field from above is kept.
            If CurrentHistorySort IsNot Nothing Then
                Try
                    sortCriteria = New HistorySortCriteria(CType(CurrentHistorySort(0).Property, HistoryFieldDescriptor), CurrentHistorySort(0).Order)
                Catch ex As Exception
                End Try
            End If
            sortList.Add(sortCriteria)
            sortList.CopyTo(sorts)

            Try
                Dim historyList As HistoryList = Nothing
                ' The host's current view name decides which record the histories belong to.
                ' Company, group and any other view return the empty table at once.
                If HostApplication.CurrentViewName = "Act.UI.IContactDetailView" Then
                    historyList = HostFramework.Histories.GetHistories(sorts, HostApplication.ApplicationState.CurrentContact, filters, False)
                ElseIf HostApplication.CurrentViewName = "Act.UI.ICompanyDetailView" Then
                    Return dsData
                ElseIf HostApplication.CurrentViewName = "Act.UI.IGroupDetailView" Then
                    Return dsData
                ElseIf HostApplication.CurrentViewName = "Act.UI.IOpportunityDetailView" Then
                    historyList = HostFramework.Histories.GetHistories(sorts, HostApplication.ApplicationState.CurrentOpportunity, filters, False)
                Else
                    Return dsData
                End If

                documentCount = historyList.Count
                For Each historyItem As History In historyList
                    If historyItem.HistoryType.Name = "Library Document" Then
                        documentCount += 1
                        Dim row As DataRow = dsData.Tables(0).NewRow
                        row("DOCUMENT AssociationSummary") = historyItem.AssociationSummary
                        row("DOCUMENT AttachmentDisplayName") = historyItem.AttachmentDisplayName
                        ' The extension is upper-cased and written only when present; otherwise
                        ' the column keeps its default value.
                        If historyItem.AttachmentFileExtension IsNot Nothing Then row("DOCUMENT AttachmentFileExtension") = historyItem.AttachmentFileExtension.ToString.ToUpper
                        row("DOCUMENT AttachmentFileName") = historyItem.AttachmentFileName
                        row("DOCUMENT AttachmentFileSize") = historyItem.AttachmentFileSize
                        row("DOCUMENT AttachmentFileSizeDisplay") = historyItem.AttachmentFileSizeDisplay
                        row("DOCUMENT AttachmentFileType") = historyItem.AttachmentFileType
                        row("DOCUMENT AttachmentIconLarge") = historyItem.AttachmentIconLarge
                        row("DOCUMENT AttachmentIconSmall") = historyItem.AttachmentIconSmall
                        row("DOCUMENT CompanyList") = historyItem.CompanyList
                        row("DOCUMENT ContactList") = historyItem.ContactList
                        row("DOCUMENT GroupList") = historyItem.GroupList
                        row("DOCUMENT OpportunityList") = historyItem.OpportunityList
                        row("DOCUMENT DOCUMENTSID") = historyItem.ID
                        row("DOCUMENT ManageUserID") = historyItem.ManageUserID
                        row("DOCUMENT ActivityClearedId") = historyItem.ActivityClearedId
                        row("DOCUMENT CreateUserID") = historyItem.CreateUserID
                        row("DOCUMENT EditUserID") = historyItem.EditUserID
                        row("DOCUMENT OldManagerID") = historyItem.OldManagerID
                        row("DOCUMENT CreateDate") = historyItem.CreateDate
                        row("DOCUMENT EditDate") = historyItem.EditDate
                        row("DOCUMENT EndTime") = historyItem.EndTime
                        row("DOCUMENT StartTime") = historyItem.StartTime
                        row("DOCUMENT ContactCompany") = historyItem.ContactCompany
                        row("DOCUMENT ContactEmail") = historyItem.ContactEmail
                        row("DOCUMENT ContactPhone") = historyItem.ContactPhone
                        row("DOCUMENT ContactPhoneExt") = historyItem.ContactPhoneExt
                        row("DOCUMENT ContactSummary") = historyItem.ContactSummary
                        row("DOCUMENT CreateUserName") = historyItem.CreateUserName
                        row("DOCUMENT Details") = historyItem.Details
                        row("DOCUMENT Duration") = historyItem.Duration
                        row("DOCUMENT EditUserName") = historyItem.EditUserName
                        row("DOCUMENT EntityState") = historyItem.EntityState
                        row("DOCUMENT HasAttachment") = historyItem.HasAttachment
                        row("DOCUMENT HistoryType") = historyItem.HistoryType
                        row("DOCUMENT IsPrivate") = historyItem.IsPrivate
                        row("DOCUMENT ManagerChanged") = historyItem.ManagerChanged
                        row("DOCUMENT ManageUserName") = historyItem.ManageUserName
                        row("DOCUMENT OldPrivate") = historyItem.OldPrivate
                        row("DOCUMENT PrivacyChanged") = historyItem.PrivacyChanged
                        row("DOCUMENT Regarding") = historyItem.Regarding
                        row("DOCUMENT RegardingAndDetails") = historyItem.RegardingAndDetails
                        ' When the attachment path exists on this machine, the file's creation and
                        ' last-write times replace the history dates written just above.
                        If File.Exists(historyItem.AttachmentFileName) Then
                            Dim attachmentInfo As New FileInfo(historyItem.AttachmentFileName)
                            row("DOCUMENT CreateDate") = attachmentInfo.CreationTime
                            row("DOCUMENT EditDate") = attachmentInfo.LastWriteTime
                        End If
                        dsData.Tables(0).Rows.Add(row)
                    End If
                Next
            Catch ex As Exception
            End Try

            ' This line is also reached after the inner handler swallows an error, so the caller
            ' may receive a partly filled table.
            Return dsData
        Catch ex As Exception
            LogErrorRefreshData(ex, EntityDataMode, SQLCurrentSelect, SQLCurrentFrom, SQLCurrentWhere, SQLCurrentOrder)
        End Try
        Return New DataSet
    End Function

    ''' <summary>
    ''' Refreshes the view, optionally resetting the options UI first, and runs the full data
    ''' refresh unless the per-view preference turns it off.
    ''' </summary>
    Public Sub RefreshList(ByVal RefreshOptionsUI As Boolean)
        If RefreshOptionsUI Then
            ' Stores the refresh time as three seconds before now; a call at time t records t
            ' minus 3 seconds.
            SetLastRefreshTime(Now.AddSeconds(-3))
            ' Me is needed because the parameter of the same name hides the method inside this
            ' sub.
            Me.RefreshOptionsUI()
        End If
        SetTheme()
        ' Only the exact value "FALSE" stops the refresh, so a missing or empty preference still
        ' refreshes. The key is built from the view and tab modes, as for the other per-view
        ' settings.
        If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Refresh.OnNavigate") <> "FALSE" Then RefreshList()
    End Sub

    ''' <summary>
    ''' Handles the close event of the sub-entity edit form.
    ''' </summary>
    Friend Sub RefreshList_frmSubEntityItemEditGallanex(ByVal form As Object, ByVal e As Classes.CustomEntityItemEventArgs)
        Try
            ' Unhooks the stored delegate from the form type's shared close event before
            ' refreshing, so a later close refreshes this view again only if the handler is added
            ' back.
            RemoveHandler Classes.frmSubEntityItemEditGallanex.EventFormClose, RefreshEditFormListEventHandler
            RefreshList()
        Catch ex As Exception
            ' Errors are logged under the handler's name and are not passed back to the closing
            ' form.
            Utilities.LogError.Write(ex, "RefreshList_frmSubEntityItemEditGallanex")
        End Try
    End Sub
End Class
