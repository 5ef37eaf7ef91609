' Static helpers that work on activities in an Act framework database and on the records linked to
' them. One lookup finds an activity with a SQL query on its external ID and then loads it by
' GUID. Four parallel methods collect the contact, group, company or opportunity IDs linked to a
' list of activities. Each returns either those records or, in reverse mode, every record of that
' kind that is not linked. Two builders produce empty DataTables, one with a fixed activity column
' set and one whose columns come from the schema of a join query over OLE DB, and a grid helper
' adds a hidden LocalTime column to a Janus GridEX grid once.
Imports System.Data.OleDb
Imports Act.Framework
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.Utilities
Imports Act.Framework.Activities
Imports Janus.Windows.GridEX
Imports Gallanex.Common

Partial Public Class Activities

    ''' <summary>
    ''' Shared events, so a subscriber attaches once through the class name and is not tied to any
    ''' Activities instance; all four use the EventHandlerEntity delegate signature.
    ''' </summary>
    Public Shared Event EventAfterDelete As EventHandlerEntity

    Public Shared Event EventAfterReschedule As EventHandlerEntity

    Public Shared Event EventAfterReAssign As EventHandlerEntity

    Public Shared Event EventAfterChange As EventHandlerEntity

    ''' <summary>
    ''' Public Const, so its text is copied into callers when they compile, and callers need
    ''' rebuilding to see a change.
    ''' </summary>
    Public Const UnAssignedResourceText As String = "(None)"

    ''' <summary>
    ''' Shared Boolean flags with one copy for the whole application domain; both stay False until a
    ''' caller sets them.
    ''' </summary>
    Public Shared lws_Gallanex As Boolean = False
    Public Shared lws_External_zalnono As Boolean = False

    ''' <summary>
    ''' Returns Nothing when no ACTIVITY row matches. If several rows share the ExternalID, only the
    ''' first row the query returns is used. Errors from the query, GUID parsing or loading go on to
    ''' the caller.
    ''' </summary>
    Public Shared Function GetActivityByExternalID(HostFramework As ActFramework, ExternalID As String) As Act.Framework.Activities.Activity

        Try

            ' Single quotes in the ID are doubled so they stay inside the SQL literal; for
            ' example, an ID of ab'c becomes the condition ExternalID ='ab''c'.
            Dim ExURL As String = "SELECT * FROM ACTIVITY where ExternalID =" + "'" + Replace(ExternalID, "'", "''") + "'"
            Dim ds As DataSet = Gallanex.Common.Data.SQL.getSQLDataSet(HostFramework, GallanexEnumorators.EntityDataMode.Sql, ExURL)
            If ds IsNot Nothing AndAlso ds.Tables.Count > 0 AndAlso ds.Tables(0).Rows.Count > 0 Then
                Dim ActivityGuids(0) As Guid
                Dim mGUid As Guid
                ' SELECT * returns the table's columns in stored order, so this relies on the
                ' first column holding the activity GUID. Text that is not a GUID makes the Guid
                ' constructor throw FormatException, which the Catch passes on.
                mGUid = New Guid(ds.Tables(0).Rows(0).Item(0).ToString)
                ActivityGuids(0) = mGUid
                Dim actList(0) As Act.Framework.Activities.Activity
                ' The one-element array from the declaration is replaced by whatever
                ' GetActivitiesByGuids returns, and element 0 is the activity for the single GUID
                ' passed in.
                actList = GetActivitiesByGuids(HostFramework, ActivityGuids, False)
                Return actList(0)

            End If

            Return Nothing


        Catch ex As Exception


            Throw ex
        Finally

        End Try

    End Function

    ''' <summary>
    ''' Collects the contacts linked to the given activities. With lReverseLookup False it returns
    ''' those contacts; with True it returns every contact in the database that none of the
    ''' activities link to.
    ''' </summary>
    Public Shared Function GetContacts(HostFramework As ActFramework, activityList As ActivityList, lReverseLookup As Boolean) As Act.Framework.Contacts.ContactList

        Try

            ' Starts with one slot and grows by one per link through ReDim Preserve, so after the
            ' loops it holds one entry per activity-contact link, repeats included. If no activity
            ' has contacts, it stays a single default-valued slot. Each ReDim Preserve allocates a
            ' new array and copies the old elements into it.
            Dim ContactGuids(0) As Guid
            Dim i As Integer = 0

            For Each currentActivity As Activity In activityList

                For Each currentActivityContact As ActivityContact In currentActivity.ActivityContacts

                    ReDim Preserve ContactGuids(i)

                    ContactGuids(i) = currentActivityContact.Key

                    i = i + 1

                Next

            Next


            If Not lReverseLookup Then

                Return Contacts.GetContactListByIDs(HostFramework, Nothing, ContactGuids)

            Else

                ' Reverse mode loads every contact in the database and compares each one with
                ' every gathered link, so the work grows with contacts times links.
                Dim AllContacts As Act.Framework.Contacts.ContactList = HostFramework.Contacts.GetContacts(Nothing)

                ' The reverse array gets AllContacts.Count + 1 slots, since the declared number is
                ' the upper bound, so every unlinked contact fits. Slots left unfilled keep their
                ' default value and are passed to the lookup with the rest.
                Dim ContactGuidsRev(AllContacts.Count) As Guid
                Dim i2 As Integer = 0

                For Each currentContact As Act.Framework.Contacts.Contact In AllContacts

                    ' For example, with contacts A, B and C and gathered links [A, A], A is found
                    ' and skipped, while B and C go into slots 0 and 1 of the four-slot reverse
                    ' array.
                    Dim bFound As Boolean = False
                    For Each contactGuid As Guid In ContactGuids

                        If contactGuid = currentContact.ID Then

                            bFound = True
                            Exit For

                        End If


                    Next

                    If bFound = False Then


                        Try

                            ' i2 can reach at most AllContacts.Count, and only when every contact
                            ' is unlinked, so this index stays within the array's upper bound.
                            ContactGuidsRev(i2) = currentContact.ID

                            i2 = i2 + 1


                        Catch ex2 As Exception

                            Dim i33 As String = "SS"

                        End Try

                    End If


                Next

                Dim resultContacts As Act.Framework.Contacts.ContactList
                ' The reverse list comes from the framework's GetContactsByID directly, whereas
                ' the forward path goes through Contacts.GetContactListByIDs.
                resultContacts = HostFramework.Contacts.GetContactsByID(Nothing, ContactGuidsRev)

                Return resultContacts


            End If


        Catch ex As Exception


            Throw ex

        End Try


    End Function
    ''' <summary>
    ''' Follows the GetContacts pattern for groups: linked group IDs come from each activity's
    ''' GetGroups, and reverse mode returns the groups that none of the activities link to.
    ''' </summary>
    Public Shared Function GetGroups(HostFramework As ActFramework, activityList As ActivityList, lReverseLookup As Boolean) As Act.Framework.Groups.GroupList

        Try


            Dim GroupGuids(0) As Guid
            Dim i As Integer = 0

            For Each currentActivity As Activity In activityList

                For Each Group As Act.Framework.Groups.Group In currentActivity.GetGroups()
                    ReDim Preserve GroupGuids(i)

                    GroupGuids(i) = Group.ID
                    i = i + 1

                Next

            Next


            If lReverseLookup = False Then

                Return Groups.GetGroupListByIDs(HostFramework, Nothing, GroupGuids)

            Else


                ' ArrayList.Contains compares with Equals, so the boxed Guids match by value; each
                ' Contains call is a linear scan over all gathered IDs, repeats included.
                Dim GrpExceptIDs As New ArrayList
                GrpExceptIDs.AddRange(GroupGuids)

                ' Grows by one per unlinked group, so it has no unused slots. When every group is
                ' linked, it keeps its single default-valued slot, and that slot is what goes to
                ' the lookup.
                Dim GroupGuidsRev(0) As Guid
                Dim i2 As Integer = 0

                For Each Group As Act.Framework.Groups.Group In HostFramework.Groups.GetGroups(Nothing)
                    If Not GrpExceptIDs.Contains(Group.ID) Then

                        ReDim Preserve GroupGuidsRev(i2)
                        GroupGuidsRev(i2) = Group.ID
                        i2 = i2 + 1

                    End If

                Next




                Return Groups.GetGroupListByIDs(HostFramework, Nothing, GroupGuidsRev)

            End If


        Catch ex As Exception


            Throw ex

        End Try


    End Function
    ''' <summary>
    ''' Company counterpart of GetGroups: forward mode returns the companies linked to the
    ''' activities, and reverse mode the companies linked to none of them, matched by ID through an
    ''' ArrayList.
    ''' </summary>
    Public Shared Function GetCompanies(HostFramework As ActFramework, activityList As ActivityList, lReverseLookup As Boolean) As Act.Framework.Companies.CompanyList

        Try


            Dim CompanyGuids(0) As Guid
            Dim i As Integer = 0

            For Each currentActivity As Activity In activityList

                For Each Company As Act.Framework.Companies.Company In currentActivity.GetCompanies()

                    ' Same growth rule as for contacts: one slot per activity-company link,
                    ' repeats kept, and one default slot when there are none.
                    ReDim Preserve CompanyGuids(i)

                    CompanyGuids(i) = Company.ID

                    i = i + 1

                Next

            Next


            If Not lReverseLookup Then

                Return Companies.GetCompanyListByIDs(HostFramework, Nothing, CompanyGuids)

            Else

                Dim CompExceptIDs As New ArrayList

                CompExceptIDs.AddRange(CompanyGuids)

                Dim CompthatsInScopeGuids(0) As Guid
                Dim i2 As Integer = 0

                ' The full company list is fetched once as the loop source, and each company
                ' missing from CompExceptIDs is appended in list order.
                For Each Company As Act.Framework.Companies.Company In HostFramework.Companies.GetCompanies(Nothing)
                    If Not CompExceptIDs.Contains(Company.ID) Then

                        ReDim Preserve CompthatsInScopeGuids(i2)

                        CompthatsInScopeGuids(i2) = Company.ID

                        i2 = i2 + 1

                    End If

                Next

                Return Companies.GetCompanyListByIDs(HostFramework, Nothing, CompthatsInScopeGuids)


            End If


        Catch ex As Exception


            Throw ex

        End Try


    End Function



    ''' <summary>
    ''' Opportunity counterpart of GetCompanies, with one difference: an exception from one
    ''' activity's GetOpportunities is caught inside the loop, so that activity is skipped and the
    ''' remaining activities are still read.
    ''' </summary>
    Public Shared Function GetOpportunities(HostFramework As ActFramework, activityList As ActivityList, lReverseLookup As Boolean) As Act.Framework.Opportunities.OpportunityList

        Try


            Dim OpportunityGuids(0) As Guid
            Dim i As Integer = 0

            For Each currentActivity As Activity In activityList

                ' IDs added before such an exception stay in OpportunityGuids, since i has already
                ' moved past them.
                Try

                    For Each Opp As Act.Framework.Opportunities.Opportunity In currentActivity.GetOpportunities()

                        ReDim Preserve OpportunityGuids(i)

                        OpportunityGuids(i) = Opp.ID

                        i = i + 1

                    Next
                Catch ex As Exception

                    Dim i2s As String = ""

                End Try



            Next


            If Not lReverseLookup Then

                Return Opportunities.GetOpportunityListByIDs(HostFramework, Nothing, OpportunityGuids)

            Else

                Dim OppExceptIDs As New ArrayList

                OppExceptIDs.AddRange(OpportunityGuids)


                Dim OpportunitiesInScopeGuids(0) As Guid

                Dim i2 As Integer = 0

                ' All opportunities are read through GetOpportunities(Nothing), and each is kept
                ' in the result only when its ID was not gathered above.
                For Each _Opportunity As Act.Framework.Opportunities.Opportunity In HostFramework.Opportunities.GetOpportunities(Nothing)
                    If Not OppExceptIDs.Contains(_Opportunity.ID) Then


                        ReDim Preserve OpportunitiesInScopeGuids(i2)

                        OpportunitiesInScopeGuids(i2) = _Opportunity.ID

                        i2 = i2 + 1

                    End If

                Next

                Return Opportunities.GetOpportunityListByIDs(HostFramework, Nothing, OpportunitiesInScopeGuids)


            End If


        Catch ex As Exception


            Throw ex

        End Try


    End Function


    ''' <summary>
    ''' Builds an empty table named TableName with a fixed column set for activity data. No rows are
    ''' added and no primary key is set, so callers fill and key the table themselves.
    ''' </summary>
    Public Shared Function GetDataTableFromFieldDescriptors(HostFramework As ActFramework, TableName As String) As DataTable

        Dim Reslt As DataTable

        Try
            Reslt = New DataTable(TableName)

            ' Column names must be distinct within the table, since Add throws
            ' DuplicateNameException on a repeat. The near-alike names below, such as IsCleared,
            ' Is Cleared and Cleared, are separate columns, and each type is resolved from its
            ' full System name.
            Reslt.Columns.Add("ACTIVITY ACTIVITYID", Type.GetType("System.Guid"))
            ' Typed Object, so the column accepts any value, such as a framework Activity
            ' instance, without conversion.
            Reslt.Columns.Add("ACTActivity", Type.GetType("System.Object"))
            Reslt.Columns.Add("PRIORITY", Type.GetType("System.String"))
            Reslt.Columns.Add("ACTIVITY_TYPE", Type.GetType("System.String"))
            Reslt.Columns.Add("CREATE_DATE", Type.GetType("System.DateTime"))
            Reslt.Columns.Add("EDIT_DATE", Type.GetType("System.DateTime"))
            Reslt.Columns.Add("END_DATE_TIME", Type.GetType("System.DateTime"))
            Reslt.Columns.Add("IS_CLEARED", Type.GetType("System.Boolean"))

            Reslt.Columns.Add("TIMELESS", Type.GetType("System.String"))
            Reslt.Columns.Add("LAST_EDITED_BY", Type.GetType("System.String"))
            Reslt.Columns.Add("ORGANIZER", Type.GetType("System.String"))
            ' IS_PRIVATE is Int16, while the later ACTIVITY IsPrivate and ACTIVITY Private columns
            ' are Boolean, so values copied between them need converting.
            Reslt.Columns.Add("IS_PRIVATE", Type.GetType("System.Int16"))
            Reslt.Columns.Add("RECORD_CREATOR", Type.GetType("System.String"))
            Reslt.Columns.Add("START_DATE_TIME", Type.GetType("System.DateTime"))

            Reslt.Columns.Add("ACTIVITY START_DATE_TIME", Type.GetType("System.DateTime"))
            Reslt.Columns.Add("ACTIVITY AssociatedWith", Type.GetType("System.String"))
            Reslt.Columns.Add("ACTIVITY TimeZone", Type.GetType("System.String"))
            Reslt.Columns.Add("ACTIVITY AlarmDue", Type.GetType("System.String"))
            Reslt.Columns.Add("ACTIVITY CreateDate", Type.GetType("System.DateTime"))
            Reslt.Columns.Add("ACTIVITY ContactCount", Type.GetType("System.Int32"))
            Reslt.Columns.Add("ACTIVITY Date", Type.GetType("System.DateTime"))
            Reslt.Columns.Add("ACTIVITY Details", Type.GetType("System.Object"))
            Reslt.Columns.Add("ACTIVITY DetailsIcon", Type.GetType("System.Object"))

            Reslt.Columns.Add("ACTIVITY Duration", Type.GetType("System.String"))
            ' Duration is held three ways: display text in ACTIVITY Duration, an Int64 value and
            ' an Int32 hours figure.
            Reslt.Columns.Add("ACTIVITY DurationValue", Type.GetType("System.Int64"))
            Reslt.Columns.Add("ACTIVITY DurationValueHours", Type.GetType("System.Int32"))
            Reslt.Columns.Add("ACTIVITY DurationDaysUp", Type.GetType("System.String"))
            Reslt.Columns.Add("ACTIVITY EditDate", Type.GetType("System.DateTime"))
            Reslt.Columns.Add("ACTIVITY EndTime", Type.GetType("System.DateTime"))
            Reslt.Columns.Add("ACTIVITY AttachmentFile", Type.GetType("System.String"))
            Reslt.Columns.Add("ACTIVITY HasAttachment", Type.GetType("System.Boolean"))
            Reslt.Columns.Add("ACTIVITY InvitationStatus", Type.GetType("System.String"))

            Reslt.Columns.Add("ACTIVITY IsAlarmed", Type.GetType("System.Boolean"))
            Reslt.Columns.Add("ACTIVITY Alarmed", Type.GetType("System.Boolean"))
            Reslt.Columns.Add("ACTIVITY IsCleared", Type.GetType("System.Boolean"))
            Reslt.Columns.Add("ACTIVITY Is Cleared", Type.GetType("System.Boolean"))
            Reslt.Columns.Add("ACTIVITY Cleared", Type.GetType("System.Boolean"))

            Reslt.Columns.Add("ACTIVITY IsInvitationAcknowledged", Type.GetType("System.Boolean"))
            Reslt.Columns.Add("ACTIVITY IsPrivate", Type.GetType("System.Boolean"))
            Reslt.Columns.Add("ACTIVITY Private", Type.GetType("System.Boolean"))
            Reslt.Columns.Add("ACTIVITY IsTimeless", Type.GetType("System.Boolean"))
            Reslt.Columns.Add("ACTIVITY LeadMinutes", Type.GetType("System.Int32"))
            Reslt.Columns.Add("ACTIVITY Location", Type.GetType("System.String"))
            Reslt.Columns.Add("ACTIVITY OccurTime", Type.GetType("System.DateTime"))
            Reslt.Columns.Add("ACTIVITY LocalTime", Type.GetType("System.DateTime"))
            Reslt.Columns.Add("ACTIVITY OccurEndTime", Type.GetType("System.DateTime"))
            Reslt.Columns.Add("ACTIVITY OriginalTime", Type.GetType("System.DateTime"))

            Reslt.Columns.Add("ACTIVITY Organizer", Type.GetType("System.String"))
            Reslt.Columns.Add("ACTIVITY PriorityName", Type.GetType("System.String"))
            Reslt.Columns.Add("ACTIVITY PrioritySortId", Type.GetType("System.Int32"))
            Reslt.Columns.Add("ACTIVITY Regarding", Type.GetType("System.String"))

            Reslt.Columns.Add("ACTIVITY Recurringspec", Type.GetType("System.String"))
            Reslt.Columns.Add("ACTIVITY Recurring", Type.GetType("System.Boolean"))

            Reslt.Columns.Add("ACTIVITY Resources", Type.GetType("System.String"))
            Reslt.Columns.Add("ACTIVITY ScheduledBy", Type.GetType("System.String"))
            Reslt.Columns.Add("ACTIVITY ScheduledFor", Type.GetType("System.String"))
            Reslt.Columns.Add("ACTIVITY ScheduledWith", Type.GetType("System.String"))
            Reslt.Columns.Add("ACTIVITY ScheduledWithCompany", Type.GetType("System.String"))
            Reslt.Columns.Add("ACTIVITY ScheduledWithEmail", Type.GetType("System.String"))

            Reslt.Columns.Add("ACTIVITY ScheduledWithPhone", Type.GetType("System.String"))

            Reslt.Columns.Add("ACTIVITY ScheduledWithPhoneExt", Type.GetType("System.String"))

            Reslt.Columns.Add("ACTIVITY StartTimeWeek", Type.GetType("System.Int32"))
            Reslt.Columns.Add("ACTIVITY StartTimeMonth", Type.GetType("System.Int32"))
            Reslt.Columns.Add("ACTIVITY StartTime", Type.GetType("System.DateTime"))
            Reslt.Columns.Add("ACTIVITY Time", Type.GetType("System.DateTime"))

            Reslt.Columns.Add("ACTIVITY TimeAndDurationString", Type.GetType("System.String"))

            Reslt.Columns.Add("ACTIVITY TimeString", Type.GetType("System.String"))

            Reslt.Columns.Add("ACTIVITY TypeName", Type.GetType("System.String"))

            Return Reslt
        Catch ex As Exception


            Throw ex

        End Try


    End Function


    ''' <summary>
    ''' Returns an empty ACTIVITY table whose columns mirror the result shape of a join query, read
    ''' without fetching any rows. With isExtended False, the query joins activities to their
    ''' contacts; with True, it also joins TOOLKITEXTENDED_ACTV on ParentEntityID.
    ''' </summary>
    Public Shared Function GetDataTableSchemaOnly(CurrentConnectionString As String, isExtended As Boolean) As DataTable


        Dim lStrConn As String = CurrentConnectionString

        Dim con As OleDbConnection = New OleDbConnection()
        Dim cmd As OleDbCommand = New OleDbCommand()
        Dim dr As OleDbDataReader = Nothing

        Dim dt As DataTable

        Try

            con.ConnectionString = lStrConn
            con.Open()

            cmd.Connection = con

            cmd.CommandText = "SELECT * FROM ACTIVITY"

            ' Both branches replace the command text set just above, so the executed query is
            ' always one of the two joins.
            If isExtended = False Then

                cmd.CommandText = " SELECT        ACTIVITY.*, CONTACT.*  FROM            ACTIVITY, CONTACT_ACTIVITY, CONTACT  WHERE        ACTIVITY.ACTIVITYID = CONTACT_ACTIVITY.ACTIVITYID AND CONTACT_ACTIVITY.CONTACTID = CONTACT.CONTACTID"


            Else

                cmd.CommandText = " SELECT        ACTIVITY.*, CONTACT.*, TOOLKITEXTENDED_ACTV.*  FROM            ACTIVITY, CONTACT_ACTIVITY, CONTACT, TOOLKITEXTENDED_ACTV  WHERE        ACTIVITY.ACTIVITYID = CONTACT_ACTIVITY.ACTIVITYID AND   CONTACT_ACTIVITY.CONTACTID = CONTACT.CONTACTID AND ACTIVITY.ACTIVITYID = TOOLKITEXTENDED_ACTV.ParentEntityID"

            End If

            ' CommandBehavior.SchemaOnly makes the provider return column metadata only.
            ' GetSchemaTable then has one row per result column, with fields such as ColumnName,
            ' DataType, IsUnique, AllowDBNull and IsAutoIncrement.
            dr = cmd.ExecuteReader(CommandBehavior.SchemaOnly)
            Dim dtSchema As DataTable = dr.GetSchemaTable()
            dt = New DataTable("ACTIVITY")
            Dim columns As New List(Of DataColumn)
            If dtSchema IsNot Nothing Then
                For Each row As DataRow In dtSchema.Rows

                    Dim columnName As String = Convert.ToString(row("ColumnName"))
                    Dim column As DataColumn = New DataColumn(columnName, CType(row("DataType"), Type))
                    column.Unique = CBool(row("IsUnique"))
                    column.AllowDBNull = CBool(row("AllowDBNull"))
                    column.AutoIncrement = CBool(row("IsAutoIncrement"))
                    columns.Add(column)
                    ' ACTIVITY.* and CONTACT.* can both return a column with the same name, and
                    ' Add would throw on the second one. The check keeps only the first
                    ' occurrence, so for a shared name the ACTIVITY definition wins, because its
                    ' columns come first in the select list.
                    If dt.Columns(columnName) Is Nothing Then

                        'IF ITS NOT - add it

                        dt.Columns.Add(column)

                    End If

                Next
            End If

            ' Closed here on success and again in Finally; closing an already closed reader or
            ' disposing a closed connection does not throw, and Finally also covers the failure
            ' path.
            dr.Close()
            con.Close()


            Return dt

        Catch ex As Exception


            Throw ex
        Finally

            ' dr is still Nothing when Open or ExecuteReader fails, so it is checked before
            ' closing.
            If dr IsNot Nothing Then dr.Close()
            cmd.Dispose()
            con.Dispose()

        End Try


    End Function

    ''' <summary>
    ''' Adds a hidden LocalTime column to the grid's root table only once: the lookup by key returns
    ''' Nothing only when no such column exists, so repeated calls leave a single column.
    ''' </summary>
    Public Shared Sub AddColumnForCustomFields(mGrid As GridEX)

        Try


            'Lets check if it been added


            If mGrid.RootTable.Columns("LocalTime") Is Nothing Then

                ' Caption, DataMember and Key are all LocalTime, so the column binds to a source
                ' field of that name. It is hidden by default but listed in the field chooser, so
                ' users can turn it on.
                Dim LColumn As New GridEXColumn()
                LColumn.Caption = "LocalTime"
                LColumn.DataMember = "LocalTime"
                LColumn.Key = "LocalTime"
                LColumn.Tag = "WEB_SERVICE"
                LColumn.ShowInFieldChooser = True
                LColumn.Visible = False

                mGrid.RootTable.Columns.Add(LColumn)

            End If


        Catch ex As Exception


            Throw

        End Try


    End Sub


    Public Shared Function GetActivitySkinNamePreference(strFolder As String, ActivityType As Act.Framework.Activities.ActivityType) As String
        Try
            Dim strFilterFileName As String

            Dim strFileName As String = String.Empty
            strFilterFileName = String.Empty

            Return strFileName

        Catch ex As Exception

            Throw ex
        End Try
    End Function


End Class
