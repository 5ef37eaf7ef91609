' Static helpers used by activity and task grids: they look up activities by ID, add columns to a
' grid or its backing DataSet, open an activity's contacts, detect event-date rows and move an
' activity to another day. The two GetActivityByGuid overloads build the same two-filter query and
' differ in which framework call runs it and how a single result is picked. SyncColumnsInGridex
' calls SyncColumnForCustomFields, which adds hidden columns tagged "FLD_CUSTOM". The two
' Sync...TableWithGridEx methods turn those tags into typed DataTable columns, so the grid must be
' set up before them. The DataSet must already contain a "Tasks" or "Contacts" table.
#Region " Option Statements "

Option Explicit On
Option Infer Off

#End Region

#Region " Imports "

Imports System.Data.SqlClient
Imports Act.Framework
Imports Act.Framework.Cache
Imports Act.Framework.Security
Imports Act.Framework.Contacts
Imports Act.Framework.Notes
Imports Act.Framework.Activities
Imports Act.Framework.Companies
Imports Act.Framework.MutableEntities
Imports Act.Framework.Utils.Db
Imports Act.Framework.ComponentModel
Imports Act.Framework.Groups
Imports Act.Framework.Utils.Reflection
Imports Act.Framework.ComparisonFilterCriteria
Imports Act.Framework.Histories
Imports Act.Framework.OpportunityContacts
Imports Act.UI
Imports Act.UI.ActConstants
Imports Act.Framework.ComparisonFilterCriteria.Operation
Imports Act.Framework.Metadata
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Data
Imports Act.Framework.Database
Imports System.Data
Imports System.Reflection
Imports Act.UI.ActConstants.ActPropertyValueType
Imports System.Text.RegularExpressions
Imports Gallanex.Common.Utilities

#End Region

#Region " Classes.Activities "
Partial Public Class Activities

#Region " Public Shared Methods "

    ''' <summary>
    ''' Returns a single activity for an ID, searching first through the task-list query and then
    ''' through the instance lookup. With lIsOrganizers True it returns the first item that is the
    ''' organizer's instance and falls back to the first item when there is none. With lIsOrganizers
    ''' False it returns the first item. It returns Nothing only when both lookups come back empty.
    ''' </summary>
    Public Shared Function GetActivityByGuid(ByVal HostFramework As ActFramework, _
                                             ByVal ActivityID As Guid, _
                                             ByVal iFirstOccuranceRestriction As FirstInstanceRestriction, _
                                             ByVal lIsOrganizers As Boolean) As Activity

        Try
            Dim alColl As ActivityList
            Dim lArrayListFilter As ArrayList
            ' The framework's minimum and maximum small date-times form the widest date window, so
            ' the activity is not lost to the date range whatever its occurrence date.
            Dim ldMinDate As DateTime = HostFramework.Activities.MIN_SMALL_DATE_TIME
            Dim ldMaxDate As DateTime = HostFramework.Activities.MAX_SMALL_DATE_TIME

            ' Results are sorted ascending on ActivityField value 46. This only matters when the
            ' ID matches several rows, such as the instances of a recurring activity, because the
            ' first row is the fallback result.
            Dim AFD As ActivityFieldDescriptor = New ActivityFieldDescriptor(CType(46, Act.Framework.Activities.ActivityField))
            Dim CurrentSortCriteria As ActivitySortCriteria = New ActivitySortCriteria(AFD, System.ComponentModel.ListSortDirection.Ascending)

            lArrayListFilter = New ArrayList()

            ' The IN filter takes an array, so the single ID is wrapped in a one-element array.
            Dim IDList(0) As Guid
            IDList(0) = ActivityID

            Dim cInFilter As ActivityINFilterCriteria = New ActivityINFilterCriteria( _
                New ActivityFieldDescriptor(CType(3, Act.Framework.Activities.ActivityField)), _
                IDList)

            lArrayListFilter.Add(cInFilter)

            ' A second criterion is passed along with the ID filter: ActivityField value 27,
            ' Operation value 0, compared against 0.
            Dim cCompFilter As ActivityComparisonFilterCriteria = New ActivityComparisonFilterCriteria( _
                New ActivityFieldDescriptor(CType(27, Act.Framework.Activities.ActivityField)), _
                CType(0, ComparisonFilterCriteria.Operation), 0)


            lArrayListFilter.Add(cCompFilter)

            ' In VB a declaration gives the upper bound, so Count - 1 creates an array of exactly
            ' Count (here two) slots. CopyTo then fills it in the order the filters were added.
            Dim alFilter(lArrayListFilter.Count - 1) As IActivityFilterCriteria
            lArrayListFilter.CopyTo(alFilter)


            ' The caller's FirstInstanceRestriction decides which occurrences the task list
            ' returns.
            alColl = HostFramework.Activities.GetTaskListItems(CurrentSortCriteria, alFilter, ldMinDate, ldMaxDate, _
                                                          iFirstOccuranceRestriction, False)

            ' If the task-list query finds nothing, the activity's instances are fetched directly
            ' by ID. That list is empty too when the ID is unknown.
            If alColl.Count = 0 Then
                Dim lReccurring(0) As Guid
                lReccurring(0) = ActivityID
                alColl = HostFramework.Activities.GetActivityInstancesByActivityId(lReccurring)
            End If

            ' Without the organizer requirement the loop returns on its first pass, so only the
            ' first element is ever checked.
            For Each CurrentActivity As Activity In alColl
                If lIsOrganizers Then
                    If CurrentActivity.IsOrganizersInstance = True Then
                        Return CurrentActivity
                    End If
                Else
                    Return alColl(0)
                End If
            Next

            ' This point is reached only when the list is empty, or when organizer instances were
            ' requested and none were found.
            If alColl.Count = 0 Then
                Return Nothing
            Else
                Return alColl(0)
            End If

        Catch ex As Exception
            ' Every failure goes back to the caller; nothing is handled here.
            Throw (ex)
        End Try


    End Function

    ''' <summary>
    ''' Returns an activity for an ID using GetActivityList restricted to the caller's visible date
    ''' window. There is no fallback query, so an activity that falls outside the window gives
    ''' Nothing. When several rows match, it prefers the one whose AccessorId equals cUser's ID;
    ''' otherwise it returns the first row in sort order.
    ''' </summary>
    Public Shared Function GetActivityByGuid(ByVal HostFramework As ActFramework, _
                                             ByVal ActivityID As Guid, _
                                             ByVal cUser As Act.Framework.Contacts.Contact, _
                                             ByVal VisibleStartDate As DateTime, _
                                             ByVal VisibleEndDate As DateTime) As Activity

        Try
            Dim alColl As ActivityList
            Dim lArrayListFilter As ArrayList

            Dim AFD As ActivityFieldDescriptor = New ActivityFieldDescriptor(CType(46, Act.Framework.Activities.ActivityField))
            Dim CurrentSortCriteria As ActivitySortCriteria = New ActivitySortCriteria(AFD, System.ComponentModel.ListSortDirection.Ascending)

            lArrayListFilter = New ArrayList()

            Dim IDList(0) As Guid
            IDList(0) = ActivityID

            Dim cInFilter As ActivityINFilterCriteria = New ActivityINFilterCriteria( _
                New ActivityFieldDescriptor(CType(3, Act.Framework.Activities.ActivityField)), _
                IDList)

            lArrayListFilter.Add(cInFilter)

            Dim cCompFilter As ActivityComparisonFilterCriteria = New ActivityComparisonFilterCriteria( _
                New ActivityFieldDescriptor(CType(27, Act.Framework.Activities.ActivityField)), _
                CType(0, ComparisonFilterCriteria.Operation), 0)

            lArrayListFilter.Add(cCompFilter)

            Dim alFilter(lArrayListFilter.Count - 1) As IActivityFilterCriteria
            lArrayListFilter.CopyTo(alFilter)


            ' Unlike the other overload, the window comes from VisibleStartDate and
            ' VisibleEndDate, not from the framework's full date range.
            alColl = HostFramework.Activities.GetActivityList(CurrentSortCriteria, alFilter, VisibleStartDate, VisibleEndDate)

            If alColl.Count = 0 Then Return Nothing

            For Each CurrentActivity As Activity In alColl

                ' The IDs are compared by their string forms. cUser must not be Nothing whenever
                ' the list is non-empty, or this line throws.
                If CurrentActivity.AccessorId.ToString = cUser.ID.ToString Then
                    Return CurrentActivity
                End If

            Next

            ' No row belongs to cUser, so the first sorted row is returned instead.
            Return alColl(0)

        Catch ex As Exception
            Throw (ex)
        End Try


    End Function


    ''' <summary>
    ''' sync columns in grid for custom fields
    ''' </summary>
    Public Shared Sub SyncColumnForCustomFields(ByVal mGrid As Janus.Windows.GridEX.GridEX)

        ' Makes sure the grid's root table has the six columns Groups, Companies, Opportunities,
        ' Activities, Histories and Notes. Only the ones that are missing get added, so calling
        ' this again adds no duplicates.
        Try
            Dim colColumn As Janus.Windows.GridEX.GridEXColumn
            Dim _bGroupsExist As Boolean = False
            Dim _bCompaniesExist As Boolean = False
            Dim _bOpportunitiesExist As Boolean = False
            Dim _bActivitiesExist As Boolean = False
            Dim _bHistoriesExist As Boolean = False
            Dim _bNotesExist As Boolean = False
            '>check columns
            For Each colColumn In mGrid.RootTable.Columns
                ' Both sides are upper-cased, so the match ignores case. For example, an existing
                ' column with DataMember "notes" counts as Notes and blocks a second Notes column.
                If colColumn.DataMember.ToUpper = "Groups".ToUpper Then
                    _bGroupsExist = True
                End If
                If colColumn.DataMember.ToUpper = "Companies".ToUpper Then
                    _bCompaniesExist = True
                End If
                If colColumn.DataMember.ToUpper = "Opportunities".ToUpper Then
                    _bOpportunitiesExist = True
                End If

                If colColumn.DataMember.ToUpper = "Activities".ToUpper Then
                    _bActivitiesExist = True
                End If

                If colColumn.DataMember.ToUpper = "Histories".ToUpper Then
                    _bHistoriesExist = True
                End If

                If colColumn.DataMember.ToUpper = "Notes".ToUpper Then
                    _bNotesExist = True
                End If
            Next
            '>add columns
            If _bGroupsExist = False Then
                '>group column
                Dim colGroup As New Janus.Windows.GridEX.GridEXColumn()
                ' Each added column is hidden but listed in the field chooser, so the user can
                ' turn it on. The "FLD_CUSTOM" tag makes the table-sync methods give it a String
                ' column in the DataSet.
                colGroup.Caption = "Groups"
                colGroup.DataMember = "Groups"
                colGroup.Key = "Groups"
                colGroup.Tag = "FLD_CUSTOM"
                colGroup.ShowInFieldChooser = True
                colGroup.Visible = False
                ' Key, Caption and DataMember are all the same text, so the column can be found by
                ' any of the three.
                mGrid.RootTable.Columns.Add(colGroup)
            End If
            If _bCompaniesExist = False Then
                '>company column
                Dim colCompany As New Janus.Windows.GridEX.GridEXColumn()
                colCompany.Caption = "Companies"
                colCompany.DataMember = "Companies"
                colCompany.Key = "Companies"
                colCompany.Tag = "FLD_CUSTOM"
                colCompany.ShowInFieldChooser = True
                colCompany.Visible = False
                mGrid.RootTable.Columns.Add(colCompany)
            End If
            If _bOpportunitiesExist = False Then
                '>opportunity column
                Dim colOppo As New Janus.Windows.GridEX.GridEXColumn()
                colOppo.Caption = "Opportunities"
                colOppo.DataMember = "Opportunities"
                colOppo.Key = "Opportunities"
                colOppo.Tag = "FLD_CUSTOM"
                colOppo.ShowInFieldChooser = True
                ' Only the Opportunities column allows up to five text lines per cell; the other
                ' added columns keep the default.
                colOppo.MaxLines = 5
                colOppo.Visible = False
                mGrid.RootTable.Columns.Add(colOppo)
            End If
            If _bActivitiesExist = False Then
                '>Activity column
                Dim colOppo As New Janus.Windows.GridEX.GridEXColumn()
                colOppo.Caption = "Activities"
                colOppo.DataMember = "Activities"
                colOppo.Key = "Activities"
                colOppo.Tag = "FLD_CUSTOM"
                colOppo.ShowInFieldChooser = True
                colOppo.Visible = False
                mGrid.RootTable.Columns.Add(colOppo)
            End If
            If _bHistoriesExist = False Then
                '>Histories column
                Dim colHistories As New Janus.Windows.GridEX.GridEXColumn()
                colHistories.Caption = "Histories"
                colHistories.DataMember = "Histories"
                colHistories.Key = "Histories"
                colHistories.Tag = "FLD_CUSTOM"
                colHistories.ShowInFieldChooser = True
                colHistories.Visible = False
                mGrid.RootTable.Columns.Add(colHistories)
            End If
            If _bNotesExist = False Then
                '>Notes column
                Dim colNotes As New Janus.Windows.GridEX.GridEXColumn()
                colNotes.Caption = "Notes"
                colNotes.DataMember = "Notes"
                colNotes.Key = "Notes"
                colNotes.Tag = "FLD_CUSTOM"
                colNotes.ShowInFieldChooser = True
                colNotes.Visible = False
                mGrid.RootTable.Columns.Add(colNotes)
            End If

        Catch ex As Exception
            Throw (ex)
        End Try

    End Sub

    ''' <summary>
    ''' sync columns
    ''' </summary>
    ''' <returns>column exist or not</returns>
    Public Shared Function SyncColumnsInGridex(ByVal sColumnDataMember As String, _
                                               ByVal mGrid As Janus.Windows.GridEX.GridEX) As Boolean

        ' Returns True when sColumnDataMember was missing on the first scan, and False when it was
        ' already there. When it is missing, the six standard custom columns are added. The
        ' re-scan only updates _bExist, which does not affect the result. For example, "Notes"
        ' missing gives True after it is added, "Notes" present gives False, and an unrelated name
        ' like "Foo" gives True with "Foo" still absent.
        Try
            '>application task detailsID
            Dim colColumn As Janus.Windows.GridEX.GridEXColumn
            Dim _bColumnExist As Boolean = False
            Dim _bExist As Boolean = False
            For Each colColumn In mGrid.RootTable.Columns
                ' This comparison is case-sensitive, unlike the one in SyncColumnForCustomFields.
                ' For "notes" against an existing "Notes", this scan says missing, but
                ' SyncColumnForCustomFields finds Notes and adds nothing, and the result is still
                ' True.
                If colColumn.DataMember = sColumnDataMember Then
                    _bExist = True
                    Exit For
                End If
            Next
            '>set to function
            If _bExist = False Then
                '>result
                _bColumnExist = True
                '>add missing columns
                SyncColumnForCustomFields(mGrid)
                '>>recheck
                For Each colColumn In mGrid.RootTable.Columns
                    If colColumn.DataMember = sColumnDataMember Then
                        _bExist = True
                        Exit For
                    End If
                Next
            End If

            Return _bColumnExist

        Catch ex As Exception
            Throw (ex)
        End Try

    End Function

    ''' <summary>
    ''' sync columns to table for preview pane
    ''' </summary>
    Public Shared Sub SyncContactsTableWithGridEx( _
    ByVal HostFramework As ActFramework, _
    ByVal m_gridEx As Janus.Windows.GridEX.GridEX, _
    ByVal dsTasks As System.Data.DataSet, _
    ByVal sDataMembers As String)

        ' Works only on the first child table of the grid. If the grid has no child tables,
        ' nothing happens.
        Try
            If m_gridEx.RootTable.ChildTables.Count <> 0 Then
                Dim colColumn As Janus.Windows.GridEX.GridEXColumn
                For Each colColumn In m_gridEx.RootTable.ChildTables(0).Columns
                    '>
                    If colColumn.Visible = True Or sDataMembers.IndexOf(colColumn.DataMember) > -1 Then
                        ' Tags other than the three listed, including an unset tag, fall to Case
                        ' Else and get no DataTable column.
                        Select Case colColumn.Tag
                            Case "FLD_CUSTOM"
                                '>
                                If dsTasks.Tables("Contacts").Columns(colColumn.DataMember) Is Nothing Then
                                    dsTasks.Tables("Contacts").Columns.Add(colColumn.DataMember, Type.GetType("System.String"))
                                End If
                            Case "WEB_SERVICE"
                                '>
                                If dsTasks.Tables("Contacts").Columns(colColumn.DataMember) Is Nothing Then
                                    dsTasks.Tables("Contacts").Columns.Add(colColumn.DataMember, Type.GetType("System.String"))
                                End If
                            Case "TBL_CONTACT"
                                Dim cduContacts As ContactFieldDescriptor
                                ' Contact columns are resolved by DataMember. The DataTable type
                                ' comes from the descriptor's property type, found by Type.GetType
                                ' on its full name. Type.GetType returns Nothing for a name
                                ' outside mscorlib and the calling assembly, so If falls back to
                                ' Object. Columns with no descriptor are skipped.
                                cduContacts = Contacts.GetContactFieldDescriptorByDataMember(HostFramework, colColumn.DataMember)
                                If Not cduContacts Is Nothing Then
                                    If dsTasks.Tables("Contacts").Columns(colColumn.DataMember) Is Nothing Then
                                        If dsTasks.Tables("Contacts").Columns(colColumn.DataMember) Is Nothing Then
                                            dsTasks.Tables("Contacts").Columns.Add(colColumn.DataMember, If(Type.GetType(cduContacts.PropertyType.FullName), Type.GetType("System.Object")))
                                        End If
                                    End If
                                Else

                                End If
                            Case Else
                        End Select
                    End If
                Next
            End If
        Catch ex As Exception
            Throw (ex)
        End Try

    End Sub


    ''' <summary>
    ''' sync columns to table for preview pane
    ''' </summary>
    ''' <param name="HostFramework">actFRAMEWORK object</param>
    ''' <param name="m_gridEx">gridex object</param>
    ''' <param name="dsTasks">The data table where data is stored</param>
    Public Shared Sub SyncTasksTableWithGridEx( _
            ByVal HostFramework As ActFramework, _
            ByVal m_gridEx As Janus.Windows.GridEX.GridEX, _
            ByVal dsTasks As System.Data.DataSet, _
            ByVal sDataMembers As String)

        ' Same idea as the Contacts sync, but it reads the grid's root table, writes to "Tasks",
        ' and always adds a fixed set of duration and history columns.
        Try

            Dim colColumn As Janus.Windows.GridEX.GridEXColumn
            For Each colColumn In m_gridEx.RootTable.Columns
                ' An empty string replaces a Nothing tag, so the ToString call in the Select
                ' cannot fail. Untagged columns then fall to Case Else.
                If colColumn.Tag Is Nothing Then colColumn.Tag = String.Empty
                '>
                If colColumn.Visible = True Or sDataMembers.IndexOf(colColumn.DataMember) > -1 Then
                    Select Case colColumn.Tag.ToString
                        Case "FLD_CUSTOM"
                            '>
                            If dsTasks.Tables("Tasks").Columns(colColumn.DataMember) Is Nothing Then
                                dsTasks.Tables("Tasks").Columns.Add(colColumn.DataMember, Type.GetType("System.String"))
                            End If
                        Case "WEB_SERVICE"
                            If dsTasks.Tables("Tasks").Columns(colColumn.DataMember) Is Nothing Then
                                dsTasks.Tables("Tasks").Columns.Add(colColumn.DataMember, Type.GetType("System.String"))
                            End If
                        Case "TBL_CONTACT" 'for the not sql-fields, e.g. addresses, phones, phone related fields
                            Dim cduContacts As ContactFieldDescriptor
                            ' Here the contact descriptor is looked up by display name. The
                            ' DataTable column is named by the descriptor's DisplayName, not by
                            ' the grid's DataMember.
                            cduContacts = Contacts.GetContactFieldDescriptorByDisplayName(HostFramework, colColumn.DataMember)
                            If Not cduContacts Is Nothing Then
                                If dsTasks.Tables("Tasks").Columns(cduContacts.DisplayName) Is Nothing Then
                                    If dsTasks.Tables("Tasks").Columns(cduContacts.DisplayName) Is Nothing Then
                                        '>IMAGE COLUMN
                                        If cduContacts.PropertyType.FullName = "System.Drawing.Image" Then
                                            dsTasks.Tables("Tasks").Columns.Add(cduContacts.DisplayName, Type.GetType("System.Object"))
                                        Else
                                            ' Any other type that Type.GetType cannot resolve by
                                            ' its full name also becomes an Object column.
                                            If Not Type.GetType(cduContacts.PropertyType.FullName) Is Nothing Then
                                                dsTasks.Tables("Tasks").Columns.Add(cduContacts.DisplayName, Type.GetType(cduContacts.PropertyType.FullName))
                                            Else
                                                dsTasks.Tables("Tasks").Columns.Add(cduContacts.DisplayName, Type.GetType("System.Object"))
                                            End If
                                        End If
                                    End If
                                End If
                            Else

                            End If
                        Case Else
                    End Select
                End If
            Next

            '>new field for the activity duration in hours
            If dsTasks.Tables("Tasks").Columns("ACTIVITY DurationValueHours") Is Nothing Then
                dsTasks.Tables("Tasks").Columns.Add("ACTIVITY DurationValueHours", Type.GetType("System.Int32"))
            End If

            '>new field for gridview & treelist for histories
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

            Dim cduHistory As HistoryFieldDescriptor
            ' Each history field gets a column named "HISTORY " plus its display name, unless that
            ' column already exists. The fixed columns above are created first and therefore win.
            ' For example, a descriptor named "Regarding" finds "HISTORY Regarding" already
            ' present as a String and is skipped.
            For Each cduHistory In HostFramework.Histories.GetFieldDescriptors
                If dsTasks.Tables("Tasks").Columns("HISTORY " & cduHistory.DisplayName) Is Nothing Then
                    Dim sType As String = String.Empty
                    ' The ActFieldType value picks the DataTable type. Values with no matching
                    ' Case leave sType unset.
                    Select Case cduHistory.ActFieldType
                        Case CType(13, Act.Framework.Database.FieldDataType)
                            sType = "System.DateTime"
                        Case CType(15, Act.Framework.Database.FieldDataType)
                            sType = "System.Decimal"

                        Case CType(1, Act.Framework.Database.FieldDataType)
                            sType = "System.String"

                        Case CType(8, Act.Framework.Database.FieldDataType)
                            sType = "System.Decimal"

                        Case CType(10, Act.Framework.Database.FieldDataType)
                            sType = "System.DateTime"

                        Case CType(12, Act.Framework.Database.FieldDataType)
                            sType = "System.DateTime"

                        Case CType(9, Act.Framework.Database.FieldDataType)
                            sType = "System.Decimal"

                        Case CType(16, Act.Framework.Database.FieldDataType)
                            sType = "System.String"

                        Case CType(2, Act.Framework.Database.FieldDataType)
                            sType = "System.String"

                        Case CType(3, Act.Framework.Database.FieldDataType)
                            sType = "System.String"

                        Case CType(5, Act.Framework.Database.FieldDataType)
                            sType = "System.String"

                        Case CType(7, Act.Framework.Database.FieldDataType)
                            sType = "System.Int32"

                        Case CType(17, Act.Framework.Database.FieldDataType)
                            sType = "System.String"

                        Case CType(14, Act.Framework.Database.FieldDataType)
                            sType = "System.Object"

                        Case CType(11, Act.Framework.Database.FieldDataType)
                            sType = "System.DateTime"

                        Case CType(4, Act.Framework.Database.FieldDataType)
                            sType = "System.String"

                        Case CType(6, Act.Framework.Database.FieldDataType)
                            sType = "System.String"

                        Case CType(0, Act.Framework.Database.FieldDataType)
                            sType = "System.Boolean"

                    End Select

                    ' These three user-ID fields become Guid whatever their field type says,
                    ' because the name check runs after the mapping.
                    If cduHistory.DisplayName = "ManageUserID" Or cduHistory.DisplayName = "CreateUserID" Or cduHistory.DisplayName = "EditUserID" Then
                        sType = "System.Guid"
                    End If

                    ' Size is forced to String after the mapping, overriding its field-type
                    ' mapping.
                    If cduHistory.DisplayName = "Size" Then
                        sType = "System.String"
                    End If

                    dsTasks.Tables("Tasks").Columns.Add("HISTORY " & cduHistory.DisplayName, Type.GetType(sType))

                End If
            Next

        Catch ex As Exception
            Throw (ex)
        End Try

    End Sub


    ''' <summary>
    ''' Shows the activity's contact and returns the activity's contacts as a contact list.
    ''' </summary>
    Public Shared Function GotoActivityContact(ByRef HostApplication As ActApplication, _
                                            ByVal HostFramework As ActFramework, _
                                            ByVal ActivityGuid As Guid) As ContactList


        ' The activity is fetched with FirstInstanceRestriction value 1. An unknown ID returns
        ' Nothing before any contact work.
        Try
            Dim malToEdit As ActivityList = GetActivityListByGuid(HostFramework, ActivityGuid, CType(1, FirstInstanceRestriction))
            Dim lContact As ContactList = Nothing

            Dim cContact As Contact

            If malToEdit.Count = 0 Then
                Return Nothing
            End If

            ' Contacts are read from the database for the first matching activity only.
            Dim mlActivityContacts As ActivityContactCollection = _
                malToEdit(0).GetActivityContactsFromDB()

            ' With exactly one contact, its key is resolved, the contact is shown in the
            ' application and returned as a one-item list. With zero or several contacts, the
            ' whole collection goes to GetCurrentContacts, and ShowContact is not called here.
            If mlActivityContacts.Count = 1 Then
                cContact = GetCurrentContact(HostApplication, _
                                                HostFramework, mlActivityContacts.Item(0).Key.ToString, True)
                ACTAPPFunctions.ShowContact(HostApplication, cContact)
                lContact = HostFramework.Contacts.GetContactAsContactList(cContact)
            Else
                lContact = GetCurrentContacts(HostApplication, _
                                                HostFramework, mlActivityContacts, True)
            End If

            Return lContact
        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Shows the activity's contact and returns the activity's contacts as a contact list.
    ''' </summary>
    Public Shared Function GotoActivityContact(ByRef HostApplication As ActApplication, _
                                            ByVal HostFramework As ActFramework, _
                                            ByVal Activity As Activity) As ContactList


        ' Same as the ID overload, but works on an activity already loaded, so no lookup or
        ' FirstInstanceRestriction is involved.
        Try
            Dim lContact As ContactList = Nothing

            Dim cContact As Contact

            ' A Nothing activity gives Nothing, not an empty list.
            If Activity Is Nothing Then
                Return Nothing
            End If

            Dim mlActivityContacts As ActivityContactCollection = Activity.GetActivityContactsFromDB()

            ' The same one-contact versus many-contacts split as in the ID overload.
            If mlActivityContacts.Count = 1 Then
                cContact = GetCurrentContact(HostApplication, _
                                                HostFramework, mlActivityContacts.Item(0).Key.ToString, True)
                ACTAPPFunctions.ShowContact(HostApplication, cContact)
                lContact = HostFramework.Contacts.GetContactAsContactList(cContact)
            Else
                lContact = GetCurrentContacts(HostApplication, _
                                                HostFramework, mlActivityContacts, True)
            End If

            Return lContact
        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' check whether it is event date or not
    ''' </summary>
    Public Shared Function IsEventDate(ByVal drv As System.Data.DataRowView) As Boolean

        ' Returns True when the row's "Type" value contains "EventDate:" anywhere; the match is
        ' case-sensitive. A Nothing or DBNull value gives False. For example, "EventDate:Birthday"
        ' gives True and "Call" gives False.
        Try
            Dim _bResult As Boolean = False
            If Not drv("Type") Is Nothing AndAlso Not IsDBNull(drv("Type")) Then
                ' The value is used as a string without a cast, so a non-string Type value would
                ' fail at run time and go to the rethrow.
                If drv("Type").IndexOf("EventDate:") <> -1 Then
                    Return True
                End If
            End If
        Catch ex As Exception
            Throw (ex)
        End Try

        ' Reached for every row that is not an event date.
        Return False

    End Function

    ''' <summary>
    ''' check whether it is event date or not
    ''' </summary>
    Public Shared Function IsEventDate(ByVal GridSelectedItem As Janus.Windows.GridEX.GridEXSelectedItem) As Boolean

        ' Same test as the DataRowView overload, applied to the data row behind the selected grid
        ' row. A selection with no bound row fails and is rethrown.
        Try
            Dim _Row As Janus.Windows.GridEX.GridEXRow = GridSelectedItem.GetRow
            Dim _bResult As Boolean = False
            If Not _Row.DataRow.item("Type") Is Nothing AndAlso Not IsDBNull(_Row.DataRow.Item("Type")) Then
                If _Row.DataRow.Item("Type").indexof("EventDate:") <> -1 Then
                    Return True
                End If
            End If
        Catch ex As Exception
            Throw (ex)
        End Try

        Return False

    End Function

    ''' <summary>
    ''' Update the activity's occur date and times with the parameter passed NewOccurDate value.
    ''' </summary>
    ''' <param name="cActivity">the activity need to be updated</param>
    ''' <param name="NewOccurDate">the new date only need to be updated</param>
    ''' <returns>true or throw an exception</returns>
    Public Shared Function UpdateActivityOccurDate( _
                                                    ByVal cActivity As Activity, _
                                                    ByVal NewOccurDate As DateTime) As Boolean
        ' Moves the activity to the calendar day of NewOccurDate and keeps its start time and
        ' duration. Any time of day in NewOccurDate is ignored, and so are the milliseconds of
        ' StartTime.
        Try
            Dim ldtNewDateTime As DateTime

            ' For example, NewOccurDate of day D at 09:00 with a StartTime of 14:30:00 gives D
            ' 14:30:00.
            ldtNewDateTime = New DateTime(NewOccurDate.Year, NewOccurDate.Month, _
                NewOccurDate.Day, cActivity.StartTime.Hour, _
                cActivity.StartTime.Minute, cActivity.StartTime.Second)

            ' DurationValue is used as a tick count. For example, 36,000,000,000 ticks is one
            ' hour, so the end becomes D 15:30:00.
            Dim lTicks As Long = cActivity.DurationValue

            cActivity.OccurTime = ldtNewDateTime
            cActivity.OccurEndTime = ldtNewDateTime.AddTicks(lTicks)

            ' A negative duration would put the end before the start, so the end is clamped to the
            ' start time.
            If cActivity.OccurTime > cActivity.OccurEndTime Then
                cActivity.OccurEndTime = cActivity.OccurTime
            End If

            ' Saves the change. Any failure is rethrown, so True is returned only after a
            ' successful Update.
            cActivity.Update()

        Catch ex As Exception
            Throw (ex)
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Gets the value of an activity according to the property name specified
    ''' </summary>
    ''' <param name="PropertyName">The property name of Activity class</param>
    ''' <param name="CurrentActivity">The activity needed to retrieve the value</param>
    ''' <param name="sEmptyReturnStringValue">The empty string value to be returned</param>
    ''' <returns>The value of the activity property name specified</returns>
    Public Shared Function GetValue(ByVal PropertyName As String, ByVal CurrentActivity As Activity, ByVal sEmptyReturnStringValue As String) As Object

        ' Passes the call to the four-argument overload with 0 as the last argument.
        Return GetValue(PropertyName, CurrentActivity, sEmptyReturnStringValue, 0)

    End Function

#End Region


End Class
#End Region
