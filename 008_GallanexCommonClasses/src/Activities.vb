' Shared helpers around Act framework activities. They turn an ActivityList into the contacts,
' groups, companies or opportunities linked to it, or in reverse into every such record not linked
' to it. They also build empty DataTables describing activities, either from a fixed column list
' or from the database schema read through OLE DB, add a hidden column to a Janus grid, and create
' new activities. The four lookups share one pattern: gather linked IDs into a growing Guid array,
' then either fetch those IDs or scan the full record set and keep the IDs absent from that array.
' NewActivity relies on SetContactsandAssociations to fill a template from the host application's
' current view before it saves the template and reads it back by its ID.
Imports Act.Framework
Imports Act.Framework.Categories
Imports Act.Framework.Activities
Imports Act.Framework.ActiveReports
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.Groups
Imports Act.Framework.Opportunities
Imports Act.Framework.LeadSources
Imports Act.Framework.CustomEntities
Imports Act.Framework.Cases

Imports Act.Shared

Imports Act.UI
Imports Act.UI.Controls

Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes.ActGlobals

Imports System.Data.OleDb
Imports Act.Framework.Services.SyncService
Imports System.Runtime.InteropServices
Imports Act.Framework.ApplicationState

Partial Public Class Activities

  Public Const UnAssignedResourceText As String = "(None)"
  ''' <summary>
  ''' Shared fields, so one value is seen by every caller in the process; both start False.
  ''' </summary>
  Public Shared lws_Gallanex As Boolean = False
  Public Shared lws_External_zalnono As Boolean = False

#Region " Events "

#Region " EventHandlerEntity Definitions "

  ''' <summary>
  ''' Shared events attach to the class itself, for example with AddHandler
  ''' Activities.EventAfterDelete, so a handler receives every raise regardless of instance and
  ''' stays attached until removed.
  ''' </summary>
  Public Shared Event EventAfterDelete As EventHandlerEntity
  Public Shared Event EventAfterReschedule As EventHandlerEntity
  Public Shared Event EventAfterReAssign As EventHandlerEntity
  Public Shared Event EventAfterChange As EventHandlerEntity
#End Region

#End Region ' Events

#Region "Browse Data"
  ''' <summary>
  ''' With lReverseLookup False, returns the contacts attached to any activity in the list; with
  ''' True, returns every contact in the database that none of those activities is attached to.
  ''' </summary>
  Public Shared Function GetContacts(ByVal HostFramework As ActFramework, ByVal activityList As ActivityList, ByVal lReverseLookup As Boolean) As ContactList
    Try
      ' GUIDS grows one slot per attached contact through ReDim Preserve, so GUIDCount always
      ' indexes the next free slot; a contact attached to two activities is recorded twice.
      Dim GUIDS(0) As Guid
      Dim GUIDCount As Integer = 0
      For Each activity As Activity In activityList
        For Each aContact As ActivityContact In activity.ActivityContacts
          ReDim Preserve GUIDS(GUIDCount)
          GUIDS(GUIDCount) = aContact.Key
          GUIDCount = GUIDCount + 1
        Next
      Next

      If lReverseLookup = False Then
        Return Contacts.GetContactListByIDs(HostFramework, Nothing, GUIDS)
      Else

        ' Reverse path loads every contact once and then filters in memory, so its cost grows with
        ' contacts times collected IDs.
        Dim contactList As ContactList = HostFramework.Contacts.GetContacts(Nothing)
        Dim RecGuids As Guid()
        ' Pre-sizes the result to an estimate of how many contacts remain: with 10 contacts and 3
        ' collected IDs the upper bound is 10 - 2 = 8, giving 9 slots; Math.Max keeps the bound
        ' from going negative.
        ReDim RecGuids(Math.Max(0, contactList.Count - (GUIDS.Length - 1)))
        Dim RecCount As Integer = 0

        For Each aContact As Contact In contactList
          Dim DupFound As Boolean = False
          ' Linear scan of the collected IDs; DupFound marks a contact already attached to an
          ' activity, and such a contact is left out of the result.
          For Each Guid As Object In GUIDS
            Dim checkguid As Guid = CType(Guid, Guid)
            If checkguid = aContact.ID Then
              DupFound = True
              Exit For
            End If
          Next
          If DupFound = False Then
            Try
              ' Grows the array by one only when RecCount has passed the pre-sized length, so the
              ' estimate avoids most resizing.
              If RecCount > RecGuids.Length - 1 Then ReDim Preserve RecGuids(RecCount)
              RecGuids(RecCount) = aContact.ID
              RecCount = RecCount + 1
            Catch ex As Exception
              ' Any failure while storing one ID is caught here and the loop moves on to the next
              ' contact.
              Dim STOP1 As String = "SS"
            End Try
          End If
        Next
        Return HostFramework.Contacts.GetContactsByID(Nothing, RecGuids)
      End If
    Catch ex As Exception
      Throw ex
    End Try

  End Function
  ''' <summary>
  ''' Same forward and reverse lookup as GetContacts, applied to the groups each activity returns
  ''' from GetGroups.
  ''' </summary>
  Public Shared Function GetGroups(ByVal HostFramework As ActFramework, ByVal activityList As ActivityList, ByVal lReverseLookup As Boolean) As GroupList
    Try
      Dim GUIDS(0) As Guid
      Dim GUIDCount As Integer = 0
      For Each activity As Activity In activityList
        For Each aGroup As Group In activity.GetGroups
          ReDim Preserve GUIDS(GUIDCount)
          GUIDS(GUIDCount) = aGroup.ID
          GUIDCount = GUIDCount + 1
        Next
      Next

      If lReverseLookup = False Then
        Return Groups.GetGroupListByIDs(HostFramework, Nothing, GUIDS)
      Else

        ' ArrayList.Contains compares the boxed Guids by value through Equals, so an equal group
        ' ID is found even though each element is a separate boxed copy.
        Dim arGuids As New System.Collections.ArrayList
        arGuids.AddRange(GUIDS)
        Dim RecGuids As Guid()
        ' Unlike the contact version, the result starts with one slot and grows by exactly one per
        ' kept group.
        ReDim RecGuids(0)
        Dim RecCount As Integer = 0

        For Each aGroup As Group In HostFramework.Groups.GetGroups(Nothing)
          If arGuids.Contains(aGroup.ID) = False Then
            ReDim Preserve RecGuids(RecCount)
            RecGuids(RecCount) = aGroup.ID
            RecCount = RecCount + 1
          End If
        Next
        Return Groups.GetGroupListByIDs(HostFramework, Nothing, RecGuids)
      End If
    Catch ex As Exception
      Throw ex
    End Try

  End Function
  ''' <summary>
  ''' Same forward and reverse lookup as GetGroups, applied to the companies each activity returns
  ''' from GetCompanies.
  ''' </summary>
  Public Shared Function GetCompanies(ByVal HostFramework As ActFramework, ByVal activityList As ActivityList, ByVal lReverseLookup As Boolean) As CompanyList
    Try
      Dim GUIDS(0) As Guid
      Dim GUIDCount As Integer = 0

      For Each activity As Activity In activityList
        For Each aCompany As Company In activity.GetCompanies
          ReDim Preserve GUIDS(GUIDCount)
          GUIDS(GUIDCount) = aCompany.ID
          GUIDCount = GUIDCount + 1
        Next
      Next

      If lReverseLookup = False Then
        Return Companies.GetCompanyListByIDs(HostFramework, Nothing, GUIDS)
      Else

        Dim arGuids As New System.Collections.ArrayList
        arGuids.AddRange(GUIDS)

        Dim RecGuids As Guid()
        ReDim RecGuids(0)
        Dim RecCount As Integer = 0

        For Each aCompany As Company In HostFramework.Companies.GetCompanies(Nothing)
          If arGuids.Contains(aCompany.ID) = False Then
            ReDim Preserve RecGuids(RecCount)
            RecGuids(RecCount) = aCompany.ID
            RecCount = RecCount + 1
          End If
        Next
        Return Companies.GetCompanyListByIDs(HostFramework, Nothing, RecGuids)
      End If
    Catch ex As Exception
      Throw ex
    End Try

  End Function
  ''' <summary>
  ''' Same forward and reverse lookup as GetGroups, applied to the opportunities linked to each
  ''' activity.
  ''' </summary>
  Public Shared Function GetOpportunities(ByVal HostFramework As ActFramework, ByVal activityList As ActivityList, ByVal lReverseLookup As Boolean) As OpportunityList
    Try
      Dim GUIDS(0) As Guid
      Dim GUIDCount As Integer = 0

      For Each activity As Activity In activityList
        ' Per-activity Try: an activity whose GetOpportunities call throws contributes no IDs, and
        ' the remaining activities are still processed.
        Try
          For Each anOpportunity As Opportunity In activity.GetOpportunities
            ReDim Preserve GUIDS(GUIDCount)
            GUIDS(GUIDCount) = anOpportunity.ID
            GUIDCount = GUIDCount + 1
          Next
        Catch ex As Exception
          Dim STOP1 As String = ""

        End Try

      Next

      If lReverseLookup = False Then
        Return Opportunities.GetOpportunityListByIDs(HostFramework, Nothing, GUIDS)
      Else

        Dim arGuids As New System.Collections.ArrayList
        arGuids.AddRange(GUIDS)

        Dim RecGuids As Guid()
        ReDim RecGuids(0)
        Dim RecCount As Integer = 0

        For Each anOpportunity As Opportunity In HostFramework.Opportunities.GetOpportunities(Nothing)
          If arGuids.Contains(anOpportunity.ID) = False Then
            ReDim Preserve RecGuids(RecCount)
            RecGuids(RecCount) = anOpportunity.ID
            RecCount = RecCount + 1
          End If
        Next
        Return Opportunities.GetOpportunityListByIDs(HostFramework, Nothing, RecGuids)
      End If
    Catch ex As Exception
      Throw ex
    End Try

  End Function

  ''' <summary>
  ''' Builds an empty, row-less table with a fixed column set; callers that fill or bind it must use
  ''' these column names exactly, spaces included.
  ''' </summary>
  Public Shared Function GetDataTableFromFieldDescriptors(ByVal HostFramework As ActFramework, ByVal TableName As String) As DataTable
    Try
      Dim dt As DataTable = New DataTable(TableName)
      ' The Guid-typed activity ID column comes first; the Object-typed columns that follow accept
      ' any value assigned to them.
      dt.Columns.Add("ACTIVITY ACTIVITYID", System.Type.GetType("System.Guid"))
      dt.Columns.Add("ACTActivity", System.Type.GetType("System.Object"))
      dt.Columns.Add("PRIORITY", System.Type.GetType("System.String"))
      dt.Columns.Add("ACTIVITY_TYPE", System.Type.GetType("System.String"))
      dt.Columns.Add("CREATE_DATE", System.Type.GetType("System.DateTime"))
      dt.Columns.Add("EDIT_DATE", System.Type.GetType("System.DateTime"))
      dt.Columns.Add("END_DATE_TIME", System.Type.GetType("System.DateTime"))
      dt.Columns.Add("IS_CLEARED", System.Type.GetType("System.Boolean"))
      dt.Columns.Add("TIMELESS", System.Type.GetType("System.String"))
      dt.Columns.Add("LAST_EDITED_BY", System.Type.GetType("System.String"))
      dt.Columns.Add("ORGANIZER", System.Type.GetType("System.String"))
      ' IS_PRIVATE is Int16 while ACTIVITY IsPrivate and ACTIVITY Private are Boolean, so code
      ' filling privacy columns must supply the type each column declares.
      dt.Columns.Add("IS_PRIVATE", System.Type.GetType("System.Int16"))
      dt.Columns.Add("RECORD_CREATOR", System.Type.GetType("System.String"))
      dt.Columns.Add("START_DATE_TIME", System.Type.GetType("System.DateTime"))
      dt.Columns.Add("ACTIVITY START_DATE_TIME", System.Type.GetType("System.DateTime"))
      dt.Columns.Add("ACTIVITY AssociatedWith", System.Type.GetType("System.String"))
      dt.Columns.Add("ACTIVITY TimeZone", System.Type.GetType("System.String"))
      dt.Columns.Add("ACTIVITY AlarmDue", System.Type.GetType("System.String"))
      dt.Columns.Add("ACTIVITY CreateDate", System.Type.GetType("System.DateTime"))
      dt.Columns.Add("ACTIVITY ContactCount", System.Type.GetType("System.Int32"))
      dt.Columns.Add("ACTIVITY Date", System.Type.GetType("System.DateTime"))
      dt.Columns.Add("ACTIVITY Details", System.Type.GetType("System.Object"))
      dt.Columns.Add("ACTIVITY DetailsIcon", System.Type.GetType("System.Object"))
      dt.Columns.Add("ACTIVITY Duration", System.Type.GetType("System.String"))
      dt.Columns.Add("ACTIVITY DurationValue", System.Type.GetType("System.Int32"))
      dt.Columns.Add("ACTIVITY DurationDaysUp", System.Type.GetType("System.String"))
      dt.Columns.Add("ACTIVITY EditDate", System.Type.GetType("System.DateTime"))
      dt.Columns.Add("ACTIVITY EndTime", System.Type.GetType("System.DateTime"))
      dt.Columns.Add("ACTIVITY AttachmentFile", System.Type.GetType("System.String"))
      dt.Columns.Add("ACTIVITY HasAttachment", System.Type.GetType("System.Boolean"))
      dt.Columns.Add("ACTIVITY InvitationStatus", System.Type.GetType("System.String"))
      dt.Columns.Add("ACTIVITY IsAlarmed", System.Type.GetType("System.Boolean"))
      dt.Columns.Add("ACTIVITY Alarmed", System.Type.GetType("System.Boolean"))
      ' IsCleared, Is Cleared and Cleared are three independent columns; filling one leaves the
      ' others DBNull.
      dt.Columns.Add("ACTIVITY IsCleared", System.Type.GetType("System.Boolean"))
      dt.Columns.Add("ACTIVITY Is Cleared", System.Type.GetType("System.Boolean"))
      dt.Columns.Add("ACTIVITY Cleared", System.Type.GetType("System.Boolean"))
      dt.Columns.Add("ACTIVITY IsInvitationAcknowledged", System.Type.GetType("System.Boolean"))
      dt.Columns.Add("ACTIVITY IsPrivate", System.Type.GetType("System.Boolean"))
      dt.Columns.Add("ACTIVITY Private", System.Type.GetType("System.Boolean"))
      dt.Columns.Add("ACTIVITY IsTimeless", System.Type.GetType("System.Boolean"))
      dt.Columns.Add("ACTIVITY LeadMinutes", System.Type.GetType("System.Int32"))
      dt.Columns.Add("ACTIVITY Location", System.Type.GetType("System.String"))
      dt.Columns.Add("ACTIVITY OccurTime", System.Type.GetType("System.DateTime"))
      dt.Columns.Add("ACTIVITY OccurEndTime", System.Type.GetType("System.DateTime"))
      dt.Columns.Add("ACTIVITY OriginalTime", System.Type.GetType("System.DateTime"))
      dt.Columns.Add("ACTIVITY Organizer", System.Type.GetType("System.String"))
      dt.Columns.Add("ACTIVITY PriorityName", System.Type.GetType("System.String"))
      dt.Columns.Add("ACTIVITY PrioritySortId", System.Type.GetType("System.Int32"))
      dt.Columns.Add("ACTIVITY Regarding", System.Type.GetType("System.String"))
      dt.Columns.Add("ACTIVITY Recurringspec", System.Type.GetType("System.String"))
      dt.Columns.Add("ACTIVITY Recurring", System.Type.GetType("System.String"))
      dt.Columns.Add("ACTIVITY Resources", System.Type.GetType("System.String"))
      dt.Columns.Add("ACTIVITY ScheduledBy", System.Type.GetType("System.String"))
      dt.Columns.Add("ACTIVITY ScheduledFor", System.Type.GetType("System.String"))
      dt.Columns.Add("ACTIVITY ScheduledWith", System.Type.GetType("System.String"))
      dt.Columns.Add("ACTIVITY ScheduledWithCompany", System.Type.GetType("System.String"))
      dt.Columns.Add("ACTIVITY ScheduledWithEmail", System.Type.GetType("System.String"))
      dt.Columns.Add("ACTIVITY ScheduledWithPhone", System.Type.GetType("System.String"))
      dt.Columns.Add("ACTIVITY ScheduledWithPhoneExt", System.Type.GetType("System.String"))
      dt.Columns.Add("ACTIVITY StartTimeWeek", System.Type.GetType("System.Int32"))
      dt.Columns.Add("ACTIVITY StartTimeMonth", System.Type.GetType("System.Int32"))
      dt.Columns.Add("ACTIVITY StartTime", System.Type.GetType("System.DateTime"))
      dt.Columns.Add("ACTIVITY Time", System.Type.GetType("System.DateTime"))
      dt.Columns.Add("ACTIVITY TimeAndDurationString", System.Type.GetType("System.String"))
      dt.Columns.Add("ACTIVITY TimeString", System.Type.GetType("System.String"))
      dt.Columns.Add("ACTIVITY TypeName", System.Type.GetType("System.String"))
      Return dt
    Catch ex As Exception
      Throw ex
    End Try
  End Function

  ''' <summary>
  ''' Returns an empty DataTable whose columns mirror the result of an activity-to-contact join,
  ''' optionally extended with TOOLKITEXTENDED_ACTV, without reading any data rows.
  ''' </summary>
  Public Shared Function GetDataTableSchemaOnly(ByVal CurrentConnectionString As String, ByVal isExtended As Boolean) As DataTable
    Dim activityCommand As OleDbCommand
    Dim activityDataConnection As OleDbConnection = Nothing
    Dim activityDataTable As DataTable
    Dim aColumns As List(Of DataColumn)
    Dim activityReader As OleDbDataReader = Nothing

    Dim dtSchema As DataTable
    Try

      activityDataConnection = New OleDbConnection
      activityCommand = New OleDbCommand
      activityDataConnection.ConnectionString = CurrentConnectionString
      activityDataConnection.Open()
      activityCommand.Connection = activityDataConnection


      ' The query actually run comes from one of the two branches below, because each replaces
      ' this text.
      activityCommand.CommandText = "SELECT * FROM ACTIVITY"

      If isExtended = False Then

        ' Inner join through CONTACT_ACTIVITY, so the result shape includes every ACTIVITY column
        ' followed by every CONTACT column.
        activityCommand.CommandText = " SELECT        ACTIVITY.*, CONTACT.*  FROM            ACTIVITY, CONTACT_ACTIVITY, CONTACT  WHERE        ACTIVITY.ACTIVITYID = CONTACT_ACTIVITY.ACTIVITYID AND CONTACT_ACTIVITY.CONTACTID = CONTACT.CONTACTID"
      Else
        ' Adds TOOLKITEXTENDED_ACTV joined on ParentEntityID; if that table does not exist,
        ' ExecuteReader throws and the exception is rethrown to the caller.
        activityCommand.CommandText = " SELECT        ACTIVITY.*, CONTACT.*, TOOLKITEXTENDED_ACTV.*  FROM            ACTIVITY, CONTACT_ACTIVITY, CONTACT, TOOLKITEXTENDED_ACTV  WHERE        ACTIVITY.ACTIVITYID = CONTACT_ACTIVITY.ACTIVITYID AND   CONTACT_ACTIVITY.CONTACTID = CONTACT.CONTACTID AND ACTIVITY.ACTIVITYID = TOOLKITEXTENDED_ACTV.ParentEntityID"
      End If

      ' SchemaOnly makes the provider return column metadata only, so the query executes without
      ' reading or transferring rows.
      activityReader = activityCommand.ExecuteReader(CommandBehavior.SchemaOnly)

      dtSchema = activityReader.GetSchemaTable()

      activityDataTable = New DataTable("ACTIVITY")


      aColumns = New List(Of DataColumn)

      If Not dtSchema Is Nothing Then

        For Each schemaRow As DataRow In dtSchema.Rows

          Dim colName As String = Convert.ToString(schemaRow("ColumnName"))


          ' Each schema row describes one result column; its name, .NET type, uniqueness,
          ' nullability and auto-increment settings are copied onto the new DataColumn.
          Dim col As DataColumn = New DataColumn(colName, CType(schemaRow("DataType"), Type))
          col.Unique = CBool(schemaRow("IsUnique"))
          col.AllowDBNull = CBool(schemaRow("AllowDBNull"))
          col.AutoIncrement = CBool(schemaRow("IsAutoIncrement"))

          aColumns.Add(col)

          ' Joined tables can repeat a column name, and adding a duplicate name to a
          ' DataColumnCollection throws, so only the first occurrence is kept, which is the
          ' ACTIVITY column since ACTIVITY comes first in the SELECT.
          If activityDataTable.Columns(colName) Is Nothing Then

            activityDataTable.Columns.Add(col)

          End If
        Next
      End If

      activityReader.Close()
      activityDataConnection.Close()
      Return activityDataTable
    Catch ex As Exception
      Throw ex
    Finally
      ' The Finally block repeats the cleanup so the reader is closed and the connection disposed
      ' even when an exception escapes.
      If activityReader IsNot Nothing Then activityReader.Close()
      If activityDataConnection IsNot Nothing Then activityDataConnection.Dispose()
    End Try
  End Function


  ''' <summary>
  ''' Adds a hidden LocalTime column to the grid's root table; the name check makes repeated calls
  ''' add it only once.
  ''' </summary>
  Public Shared Sub AddColumnForCustomFields(ByVal mGrid As Janus.Windows.GridEX.GridEX)
    Try
      If mGrid.RootTable.Columns("LocalTime") Is Nothing Then
        Dim Col As Janus.Windows.GridEX.GridEXColumn = New Janus.Windows.GridEX.GridEXColumn
        Col.Caption = "LocalTime"
        Col.DataMember = "LocalTime"
        Col.Key = "LocalTime"
        ' The WEB_SERVICE tag marks the column for code that reads GridEXColumn.Tag.
        Col.Tag = "WEB_SERVICE"
        Col.ShowInFieldChooser = True
        ' Hidden by default, but ShowInFieldChooser lets the user bring it into view from the
        ' grid's field chooser.
        Col.Visible = False

        mGrid.RootTable.Columns.Add(Col)
      End If

    Catch ex As Exception
      Throw
    End Try
  End Sub
#End Region

#Region "Schedule Management"
  ''' <summary>
  ''' Returns String.Empty for every pair of arguments.
  ''' </summary>
  Public Shared Function GetActivitySkinNamePreference(ByVal strFolder As String, ByVal ActivityType As Act.Framework.Activities.ActivityType) As String
    Try

      Dim AppDataSkinFolder As String
      AppDataSkinFolder = String.Empty
      Dim ExtendedProduct As String = String.Empty
      Return AppDataSkinFolder

    Catch ex As Exception
      Throw ex
    End Try
  End Function


  ''' <summary>
  ''' Fills the template's contacts and associations from the host application's current state;
  ''' declared without a return type, it returns Object and that value is always Nothing, so its
  ''' only effect is on cActivityTemplate.
  ''' </summary>
  Public Shared Function SetContactsandAssociations(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As ActFramework, ByVal cActivityTemplate As Act.Framework.Activities.ActivityTemplate)
    Try
      If HostApplication IsNot Nothing Then

        ' The current contact becomes the default attendee list; the view-specific cases below may
        ' add associations or replace it.
        cActivityTemplate.ActivityContacts = New Act.Framework.Activities.ActivityContactCollection(HostFramework.Contacts.GetContactAsContactList(HostApplication.ApplicationState.CurrentContact))

        ' Matches the exact view-name string, so any other view keeps only the current contact.
        Select Case HostApplication.CurrentViewName
          Case "Act.UI.ICompanyDetailView"
            cActivityTemplate.SetCompanies(HostFramework.Companies.GetCompanyAsCompanyList(HostApplication.ApplicationState.CurrentCompany))

          Case "Act.UI.IGroupDetailView"
            cActivityTemplate.SetGroups(HostFramework.Groups.GetGroupAsGroupList(HostApplication.ApplicationState.CurrentGroup))
          Case "Act.UI.IOpportunityDetailView"
            Dim HostOpportunity As Act.Framework.Opportunities.Opportunity

            HostOpportunity = HostApplication.ApplicationState.CurrentOpportunity

            If HostOpportunity IsNot Nothing Then

              Dim opportunityContacts As Act.Framework.Contacts.ContactList

              opportunityContacts = HostOpportunity.GetContacts(Nothing)

              ' In an opportunity view, the opportunity's own contacts replace the current contact
              ' set by the earlier assignment.
              cActivityTemplate.ActivityContacts = New Act.Framework.Activities.ActivityContactCollection(opportunityContacts)

              Dim aMethodArgs(0) As Object
              aMethodArgs(0) = HostOpportunity
              ' CallByName binds by method name at run time, so a missing or renamed member fails
              ' here when called rather than at compile time, and that error lands in the Catch
              ' below.
              Dim HostOpportunityList As Act.Framework.Opportunities.OpportunityList = CType(CallByName(HostFramework.Opportunities, "GetOpportunityAsOpportunityList", CallType.Method, aMethodArgs), Act.Framework.Opportunities.OpportunityList)

              Dim aMethodArgsA(0) As Object
              aMethodArgsA(0) = HostOpportunityList
              CallByName(cActivityTemplate, "SetOpportunities", CallType.Method, aMethodArgsA)

            End If

        End Select


      Else
        ' Without a host application, the template's contacts come from the record returned by
        ' GetMyRecord.
        cActivityTemplate.ActivityContacts = New Act.Framework.Activities.ActivityContactCollection(HostFramework.Contacts.GetContactAsContactList(HostFramework.Contacts.GetMyRecord))
      End If


    Catch ex As Exception
      ' Errors are logged rather than rethrown, so the template may come back only partly filled.
      Gallanex.Common.Utilities.LogError.Write(ex, "SetContactsBasedonView")
    End Try

    Return Nothing
  End Function

  ''' <summary>
  ''' Creates an activity of the given type in one of two ways, chosen by cEditStyle, and returns
  ''' the new activity only when the extended editor path succeeds.
  ''' </summary>
  Public Shared Function NewActivity(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal EntityDataMode As GallanexEnumorators.EntityDataMode, ByVal aActivityType As Act.Framework.Activities.ActivityType, ByVal cEditStyle As EditStyle, ByVal cEntityManagerExtended As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal cEntityManagerRelation As CustomSubEntityManager(Of CustomSubEntityGallanex)) As Activity
    Try
      Select Case cEditStyle


        Case EditStyle.ACT
          ' Hands scheduling to the host UI; the activity created there is not available to this
          ' method, so it returns Nothing.
          HostApplication.UIActivityManager.ScheduleNewActivity(aActivityType)
          Return Nothing
        Case EditStyle.Gallanex
          Dim activity As Activity = Nothing
          Dim CreateToDoActivityTemplate As Act.Framework.Activities.ActivityTemplate = Nothing
          ' The template must be filled before Update saves it, because the activity is then read
          ' back from storage by its ID.
          CreateToDoActivityTemplate = HostFramework.Activities.CreateActivity(aActivityType)
          Activities.SetContactsandAssociations(HostApplication, HostFramework, CreateToDoActivityTemplate)
          CreateToDoActivityTemplate.Update()

          ' Lookup by the ActivityId the template holds after Update, passing restriction value 1
          ' and True to GetActivityByGuid.
          activity = Activities.GetActivityByGuid(HostFramework, CreateToDoActivityTemplate.ActivityId, CType(1, Act.Framework.Activities.FirstInstanceRestriction), True)
          ' Update has already saved the activity before this editor opens; a False result only
          ' makes this method return Nothing.
          If Gallanex.Common.Classes.Activities.EditActivityExtened(HostApplication, HostFramework, EntityDataMode, activity, True, cEntityManagerExtended, cEntityManagerRelation) Then
            Return activity
          End If
          Return Nothing
      End Select
    Catch ex As Exception
      ' Errors are logged with the given context string and not rethrown, so the caller receives
      ' Nothing.
      Gallanex.Common.Utilities.LogError.Write(ex, "usrViewCalendar:NewActivity")

    End Try
    ' Reached for an EditStyle value not matched by either Case and after a caught exception.
    Return Nothing
  End Function
#End Region

End Class
