' Shared helpers that create, describe and edit activities through Act.Framework, plus two small
' utilities for an OleDb schema table and a Janus grid column. Most NewActivity overloads follow
' one path: with EditStyle.NEW_STYLE they hand the work to the host application's
' UIActivityManager, and with ACT they create an ActivityTemplate, fill its contacts, times or
' other fields, call Update, reload the saved activity by its ActivityId and open
' EditActivityExtened. SetContactsandAssociations is shared by several of those overloads to link
' the new activity to whatever contact, company, group or opportunity the host is showing. The
' EditActivity overloads take an existing activity or a calendar appointment, ask the user to
' unclear a cleared activity, and then open either the host's edit dialog or EditActivityExtened.
' Most methods catch exceptions, write them with LogError.Write and return Nothing or False
' instead of rethrowing.
Imports Act.Framework
Imports Act.Framework.Activities
Imports System.Data
Imports System.Data.OleDb
Imports Act.Framework.CustomEntities
Imports Janus.Windows.GridEX
Imports Janus.Windows.Schedule
Imports Gallanex.Common.Data
Imports Gallanex.Common.Utilities
Imports System.Collections.Generic
Imports Act.Framework.WorkFlow


Partial Public Class Activities

    Public Const UnAssignedResourceText As String = "(None)"
    Public Shared lws_Gallanex As Boolean = False
    Public Shared lws_External_zalnono As Boolean = False

    ''' <summary>
    ''' Chooses between the two routes used by NewActivity and EditActivity: NEW_STYLE in most
    ''' methods calls the UIActivityManager dialogs, while ACT builds or loads the activity in code
    ''' and opens EditActivityExtened.
    ''' </summary>
    Public Enum EditStyle
        NEW_STYLE = 0
        ACT = 1
    End Enum

    ''' <summary>
    ''' Builds an empty DataTable named ACTIVITY whose columns mirror those of the ACTIVITY table,
    ''' read from the provider's schema without fetching rows. It opens its own connection from the
    ''' given string and releases it before returning, and any failure is rethrown to the caller.
    ''' </summary>
    Public Shared Function GetDataTableSchemaOnly(ByVal CurrentConnectionString As String) As DataTable

        Dim dbconnection As OleDbConnection = Nothing
        Dim reader As OleDbDataReader = Nothing
        Try
            Dim dbcommand As OleDbCommand
            Dim dt As DataTable
            Dim dcs As List(Of DataColumn)


            dbconnection = New OleDbConnection
            dbcommand = New OleDbCommand

            dbconnection.ConnectionString = CurrentConnectionString
            dbconnection.Open()

            dbcommand.Connection = dbconnection
            dbcommand.CommandText = "SELECT * FROM ACTIVITY"

            ' SchemaOnly makes the provider return column metadata only, so GetSchemaTable can
            ' describe every column of SELECT * while no data rows are read.
            reader = dbcommand.ExecuteReader(CommandBehavior.SchemaOnly)
            Dim schema As DataTable = reader.GetSchemaTable()
            dt = New DataTable("ACTIVITY")
            dcs = New List(Of DataColumn)

            If schema IsNot Nothing Then
                For Each rowSchema As DataRow In schema.Rows
                    Dim colName As String = Convert.ToString(rowSchema("ColumnName"))
                    ' Each schema row describes one result column, and its DataType cell holds the
                    ' .NET Type that the new DataColumn takes.
                    Dim column As New DataColumn(colName, DirectCast(rowSchema("DataType"), Type))
                    ' A Unique column gets a unique constraint once it joins dt, so rows that
                    ' callers later add must differ in that column.
                    column.Unique = CBool(rowSchema("IsUnique"))
                    column.AllowDBNull = CBool(rowSchema("AllowDBNull"))
                    column.AutoIncrement = CBool(rowSchema("IsAutoIncrement"))
                    dcs.Add(column)
                    ' If the result holds two columns with the same name, only the first joins dt,
                    ' because adding a second DataColumn with an existing name to the collection
                    ' would throw.
                    If dt.Columns(colName) Is Nothing Then
                        dt.Columns.Add(column)
                    End If
                Next

            End If

            ' The Finally block repeats these releases, so the reader and the connection are also
            ' released when an earlier step throws.
            reader.Close()
            dbconnection.Close()

            Return dt

        Catch ex As Exception
            Throw ex

        Finally
            If reader IsNot Nothing Then
                reader.Close()
            End If
            If dbconnection IsNot Nothing Then
                dbconnection.Dispose()
            End If
        End Try

    End Function

    ''' <summary>
    ''' Adds a hidden LocalTime column bound to a LocalTime data member to the grid's root table.
    ''' Because it is added only when lookup by that key yields Nothing, repeated calls leave a
    ''' single column.
    ''' </summary>
    Public Shared Sub AddColumnForCustomFields(ByVal mGrid As Janus.Windows.GridEX.GridEX)

        Try
            If mGrid.RootTable.Columns.Item("LocalTime") Is Nothing Then
                Dim GridColumn21 As New Janus.Windows.GridEX.GridEXColumn
                GridColumn21.Caption = "LocalTime"
                GridColumn21.DataMember = "LocalTime"
                GridColumn21.Key = "LocalTime"
                GridColumn21.Tag = "WEB_SERVICE"
                ' Visible False hides the column at first, while ShowInFieldChooser keeps it
                ' listed in the field chooser so a user can display it.
                GridColumn21.ShowInFieldChooser = True
                GridColumn21.Visible = False
                mGrid.RootTable.Columns.Add(GridColumn21)
            End If
        Catch ex As Exception
            Throw
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Returns String.Empty for every activity type; the Try only wraps that return.
    ''' </summary>
    Public Shared Function GetActivitySkinNamePreference(ByVal ActivityType As Act.Framework.Activities.ActivityType) As String

        Try
            Return String.Empty

        Catch ex As Exception
            Throw ex
        End Try

    End Function


    ''' <summary>
    ''' Fills the template's contacts and links from what the host shows. With an application, the
    ''' current contact is set first; a company or group detail view then attaches the current
    ''' company or group, and an opportunity detail view replaces the contacts with the
    ''' opportunity's contacts and attaches the opportunity. Without an application, the user's own
    ''' record from GetMyRecord becomes the only contact. No return type or value is given, so
    ''' callers use it only for its effect on cActivityTemplate.
    ''' </summary>
    Public Shared Function SetContactsandAssociations(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework,
                                    ByVal cActivityTemplate As Act.Framework.Activities.ActivityTemplate)

        Try
            If HostApplication IsNot Nothing Then
                ' The single current contact is wrapped in a ContactList because
                ' ActivityContactCollection is built from a list.
                cActivityTemplate.ActivityContacts = New Act.Framework.Activities.ActivityContactCollection(HostFramework.Contacts.GetContactAsContactList(HostApplication.ApplicationState.CurrentContact))
                ' CurrentViewName is compared with full interface names; any other view keeps just
                ' the current contact set above.
                Select Case HostApplication.CurrentViewName
                    Case "Act.UI.ICompanyDetailView"
                        cActivityTemplate.SetCompanies(HostFramework.Companies.GetCompanyAsCompanyList(HostApplication.ApplicationState.CurrentCompany))
                    Case "Act.UI.IGroupDetailView"
                        cActivityTemplate.SetGroups(HostFramework.Groups.GetGroupAsGroupList(HostApplication.ApplicationState.CurrentGroup))
                    Case "Act.UI.IOpportunityDetailView"
                        Dim cOpportunity As Act.Framework.Opportunities.Opportunity = HostApplication.ApplicationState.CurrentOpportunity
                        If cOpportunity IsNot Nothing Then
                            ' Here ActivityContacts is replaced, not extended, so the current
                            ' contact set above stays only if it belongs to the opportunity.
                            Dim ContactList As Act.Framework.Contacts.ContactList = cOpportunity.GetContacts(Nothing)
                            cActivityTemplate.ActivityContacts = New Act.Framework.Activities.ActivityContactCollection(ContactList)

                            ' These two calls go through CallByName, so the member names are
                            ' resolved at run time, and a missing member raises an exception that
                            ' the Catch logs.
                            Dim cOpportunityList As Act.Framework.Opportunities.OpportunityList = CallByName(HostFramework.Opportunities, "GetOpportunityAsOpportunityList", CallType.Method, cOpportunity)

                            CallByName(cActivityTemplate, "SetOpportunities", CallType.Method, cOpportunityList)
                        End If
                End Select
            Else
                cActivityTemplate.ActivityContacts = New Act.Framework.Activities.ActivityContactCollection(HostFramework.Contacts.GetContactAsContactList(HostFramework.Contacts.GetMyRecord()))
            End If
        Catch ex As Exception
            ' Errors are logged and swallowed, so callers continue with a template that keeps
            ' whatever was set before the failure.
            LogError.Write(ex, "SetContactsBasedonView")
        End Try

    End Function

    ''' <summary>
    ''' Starts a new activity of the given type. NEW_STYLE calls the host's ScheduleNewActivity and
    ''' returns Nothing, because no activity object comes back from it. ACT creates a template,
    ''' links it to the current view through SetContactsandAssociations, saves it with Update,
    ''' reloads it and opens EditActivityExtened, returning the reloaded activity only when that
    ''' editor returns True. After a logged exception the function ends without a Return and yields
    ''' Nothing.
    ''' </summary>
    Public Shared Function NewActivity(ByVal HostApplication As Act.UI.ActApplication,
                                       ByVal HostFramework As Act.Framework.ActFramework,
                                        ByVal EntityDataMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityDataMode,
                                        ByVal aActivityType As Act.Framework.Activities.ActivityType,
                                        ByVal cEditStyle As Activities.EditStyle,
                                        ByVal cEntityManagerExtended As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex),
                                        ByVal cEntityManagerRelation As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)) As Act.Framework.Activities.Activity

        Try

            Select Case cEditStyle

                Case EditStyle.NEW_STYLE
                    HostApplication.UIActivityManager.ScheduleNewActivity(aActivityType)
                    Return Nothing

                Case EditStyle.ACT
                    'Returns the Activity if it had been created
                    Dim CreatedActivity As Act.Framework.Activities.Activity = Nothing
                    Dim cActivityTemplate As Act.Framework.Activities.ActivityTemplate = Nothing
                    ' The template is filled before Update is called, so the contacts and links
                    ' are part of that Update.
                    cActivityTemplate = HostFramework.Activities.CreateActivity(aActivityType)


                    Activities.SetContactsandAssociations(HostApplication, HostFramework, cActivityTemplate)

                    cActivityTemplate.Update()


                    ' The editor works on an Activity rather than the template, so the record is
                    ' reloaded by its ActivityId with MostRecent. Update has already run, and a
                    ' False from the editor below only changes the return value to Nothing.
                    CreatedActivity = Activities.GetActivityByGuid(HostFramework,
                                                      cActivityTemplate.ActivityId,
                                                      Act.Framework.Activities.FirstInstanceRestriction.MostRecent,
                                                      True)


                    ' NewActivity overloads pass True as this fourth argument, while EditActivity
                    ' passes False.
                    If Activities.EditActivityExtened(HostFramework, EntityDataMode, CreatedActivity, True, cEntityManagerExtended, cEntityManagerRelation) Then
                        Return CreatedActivity
                    Else
                        Return Nothing
                    End If

            End Select

        Catch ex As System.Exception
            LogError.Write(ex, "usrViewCalendar:NewActivity")
        End Try

    End Function


    ''' <summary>
    ''' Same as the first overload, but the caller supplies the contacts: NEW_STYLE passes
    ''' ContactList to ScheduleNewActivity, and ACT puts it on the template after the view links are
    ''' set.
    ''' </summary>
    Public Shared Function NewActivity(ByVal HostApplication As Act.UI.ActApplication,
                                         ByVal HostFramework As Act.Framework.ActFramework,
                                         ByVal EntityDataMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityDataMode,
                                         ByVal aActivityType As Act.Framework.Activities.ActivityType,
                                         ByVal cEditStyle As Activities.EditStyle,
                                         ByVal cEntityManagerExtended As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex),
                                         ByVal cEntityManagerRelation As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex),
                                         ByVal ContactList As Act.Framework.Contacts.ContactList) As Act.Framework.Activities.Activity

        Try
            Select Case cEditStyle

                Case EditStyle.NEW_STYLE
                    HostApplication.UIActivityManager.ScheduleNewActivity(aActivityType, ContactList)
                    Return Nothing

                Case EditStyle.ACT
                    'Returns the Activity if it had been created
                    Dim CreatedActivity As Act.Framework.Activities.Activity = Nothing
                    Dim cActivityTemplate As Act.Framework.Activities.ActivityTemplate = Nothing

                    cActivityTemplate = HostFramework.Activities.CreateActivity(aActivityType)
                    ' The caller's contacts are set after SetContactsandAssociations runs, so
                    ' they decide the final contact list.
                    Activities.SetContactsandAssociations(HostApplication, HostFramework, cActivityTemplate)
                    ' Only ActivityContacts is replaced; any company, group or opportunity link
                    ' set by SetContactsandAssociations stays on the template.
                    cActivityTemplate.ActivityContacts = New Act.Framework.Activities.ActivityContactCollection(ContactList)

                    cActivityTemplate.Update()


                    CreatedActivity = Activities.GetActivityByGuid(HostFramework,
                                                      cActivityTemplate.ActivityId,
                                                      Act.Framework.Activities.FirstInstanceRestriction.MostRecent,
                                                      True)
                    If Activities.EditActivityExtened(HostFramework, EntityDataMode, CreatedActivity, True, cEntityManagerExtended, cEntityManagerRelation) Then
                        Return CreatedActivity
                    Else
                        Return Nothing
                    End If

            End Select

        Catch ex As System.Exception
            LogError.Write(ex, "usrViewCalendar:NewActivity")
        End Try
    End Function

    ''' <summary>
    ''' Variant with an explicit start, end and contact list. Its ACT path does not call
    ''' SetContactsandAssociations, so the new activity carries only ContactList and no company,
    ''' group or opportunity link from the current view. Its log label ends in StartTime, which sets
    ''' its entries apart from the other overloads.
    ''' </summary>
    Public Shared Function NewActivity(ByVal HostApplication As Act.UI.ActApplication,
                                         ByVal HostFramework As Act.Framework.ActFramework,
                                         ByVal EntityDataMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityDataMode,
                                         ByVal aActivityType As Act.Framework.Activities.ActivityType,
                                          ByVal startTime As DateTime,
                                          ByVal endTime As DateTime,
                                         ByVal ContactList As Act.Framework.Contacts.ContactList,
                                         ByVal cEditStyle As Activities.EditStyle,
                                          ByVal cEntityManagerExtended As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex),
                                          ByVal cEntityManagerRelation As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)) As Act.Framework.Activities.Activity

        Try
            Select Case cEditStyle

                Case EditStyle.NEW_STYLE
                    HostApplication.UIActivityManager.ScheduleNewActivity(aActivityType, startTime, endTime, ContactList)
                    Return Nothing

                Case EditStyle.ACT
                    'Returns the Activity if it had been created
                    Dim CreatedActivity As Act.Framework.Activities.Activity = Nothing
                    Dim cActivityTemplate As Act.Framework.Activities.ActivityTemplate = Nothing

                    cActivityTemplate = HostFramework.Activities.CreateActivity(aActivityType)
                    ' The times are set on the template before Update so they are saved with it;
                    ' no check is made here that endTime follows startTime.
                    cActivityTemplate.StartTime = startTime
                    cActivityTemplate.EndTime = endTime
                    cActivityTemplate.ActivityContacts = New Act.Framework.Activities.ActivityContactCollection(ContactList)

                    cActivityTemplate.Update()

                    CreatedActivity = Activities.GetActivityByGuid(HostFramework,
                                                      cActivityTemplate.ActivityId,
                                                      Act.Framework.Activities.FirstInstanceRestriction.MostRecent,
                                                      True)
                    If Activities.EditActivityExtened(HostFramework, EntityDataMode, CreatedActivity, True, cEntityManagerExtended, cEntityManagerRelation) Then
                        Return CreatedActivity
                    Else
                        Return Nothing
                    End If

            End Select

        Catch ex As System.Exception
            LogError.Write(ex, "usrViewCalendar:NewActivity:StartTime")
        End Try
    End Function

    ''' <summary>
    ''' Variant taking one contact and a regarding text. Only the ACT path uses cContact; NEW_STYLE
    ''' ignores it and looks at the host's current contact instead.
    ''' </summary>
    Public Shared Function NewActivity(ByVal HostApplication As Act.UI.ActApplication,
                                       ByVal HostFramework As Act.Framework.ActFramework,
                                        ByVal EntityDataMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityDataMode,
                                        ByVal aActivityType As Act.Framework.Activities.ActivityType,
                                       ByVal cContact As Act.Framework.Contacts.Contact,
                                       ByVal sRegarding As System.String,
                                       ByVal cEditStyle As Activities.EditStyle,
                                          ByVal cEntityManagerExtended As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex),
                                          ByVal cEntityManagerRelation As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)) As Act.Framework.Activities.Activity

        Try

            Select Case cEditStyle

                Case EditStyle.NEW_STYLE
                    ' With no current contact, the dialog gets sRegarding, an empty string and
                    ' True. With a current contact, it gets that contact as a list and sRegarding
                    ' is not passed.
                    If HostApplication.ApplicationState.CurrentContact Is Nothing Then
                        HostApplication.UIActivityManager.ScheduleNewActivity(aActivityType, sRegarding, "", True)
                    Else
                        HostApplication.UIActivityManager.ScheduleNewActivity(aActivityType, HostFramework.Contacts.GetContactAsContactList(HostApplication.ApplicationState.CurrentContact))
                    End If

                    Return Nothing

                Case EditStyle.ACT

                    'Returns the Activity if it had been created
                    Dim CreatedActivity As Act.Framework.Activities.Activity = Nothing
                    Dim cActivityTemplate As Act.Framework.Activities.ActivityTemplate = Nothing

                    cActivityTemplate = HostFramework.Activities.CreateActivity(aActivityType)
                    cActivityTemplate.Regarding = sRegarding
                    ' cContact becomes the only contact, and no view links are added because
                    ' SetContactsandAssociations is not called on this path.
                    cActivityTemplate.ActivityContacts = New Act.Framework.Activities.ActivityContactCollection(HostFramework.Contacts.GetContactAsContactList(cContact))

                    cActivityTemplate.Update()

                    CreatedActivity = Activities.GetActivityByGuid(HostFramework,
                                                      cActivityTemplate.ActivityId,
                                                      Act.Framework.Activities.FirstInstanceRestriction.MostRecent,
                                                      True)

                    If Activities.EditActivityExtened(HostFramework, EntityDataMode, CreatedActivity, True, cEntityManagerExtended, cEntityManagerRelation) Then
                        Return CreatedActivity
                    Else
                        Return Nothing
                    End If
            End Select

        Catch ex As System.Exception
            LogError.Write(ex, "usrViewCalendar:NewActivity")
        End Try
    End Function


    ''' <summary>
    ''' Same NEW_STYLE behaviour as the previous overload, but with no contact parameter, so the ACT
    ''' path takes its contacts and links from the current view through SetContactsandAssociations.
    ''' </summary>
    Public Shared Function NewActivity(ByVal HostApplication As Act.UI.ActApplication,
                                       ByVal HostFramework As Act.Framework.ActFramework,
                                       ByVal EntityDataMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityDataMode,
                                       ByVal aActivityType As Act.Framework.Activities.ActivityType,
                                       ByVal sRegarding As System.String,
                                       ByVal cEditStyle As Activities.EditStyle,
                                          ByVal cEntityManagerExtended As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex),
                                          ByVal cEntityManagerRelation As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)) As Act.Framework.Activities.Activity

        Try
            Select Case cEditStyle

                Case EditStyle.NEW_STYLE
                    If HostApplication.ApplicationState.CurrentContact Is Nothing Then
                        HostApplication.UIActivityManager.ScheduleNewActivity(aActivityType, sRegarding, "", True)
                    Else
                        HostApplication.UIActivityManager.ScheduleNewActivity(aActivityType, HostFramework.Contacts.GetContactAsContactList(HostApplication.ApplicationState.CurrentContact))
                    End If

                    Return Nothing

                Case EditStyle.ACT

                    'Returns the Activity if it had been created
                    Dim CreatedActivity As Act.Framework.Activities.Activity = Nothing
                    Dim cActivityTemplate As Act.Framework.Activities.ActivityTemplate = Nothing

                    cActivityTemplate = HostFramework.Activities.CreateActivity(aActivityType)
                    cActivityTemplate.Regarding = sRegarding

                    Activities.SetContactsandAssociations(HostApplication, HostFramework, cActivityTemplate)

                    cActivityTemplate.Update()

                    CreatedActivity = Activities.GetActivityByGuid(HostFramework,
                                                      cActivityTemplate.ActivityId,
                                                      Act.Framework.Activities.FirstInstanceRestriction.MostRecent,
                                                      True)

                    If Activities.EditActivityExtened(HostFramework, EntityDataMode, CreatedActivity, True, cEntityManagerExtended, cEntityManagerRelation) Then
                        Return CreatedActivity
                    Else
                        Return Nothing
                    End If
            End Select

        Catch ex As System.Exception
            LogError.Write(ex, "usrViewCalendar:NewActivity")
        End Try
    End Function

    ''' <summary>
    ''' Schedules an activity for a calendar delegate grantor over the given span and reports
    ''' success as a Boolean. NEW_STYLE returns True as soon as the host call returns, whatever the
    ''' user did there. ACT returns the editor's result, and a logged exception ends the function
    ''' with False.
    ''' </summary>
    Public Shared Function NewActivity(ByVal HostApplication As Act.UI.ActApplication,
                                          ByVal HostFramework As Act.Framework.ActFramework,
                                          ByVal EntityDataMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityDataMode,
                                          ByVal aActivityType As Act.Framework.Activities.ActivityType,
                                          ByVal dStartTime As System.DateTime,
                                          ByVal dEndTime As System.DateTime,
                                          ByVal cdg As Act.Framework.CalendarDelegates.CalendarDelegateGrantor,
                                          ByVal cEditStyle As Activities.EditStyle,
                                          ByVal cEntityManagerExtended As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex),
                                          ByVal cEntityManagerRelation As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)) As Boolean

        Try

            Select Case cEditStyle

                Case EditStyle.NEW_STYLE
                    HostApplication.UIActivityManager.ScheduleNewActivity(aActivityType, dStartTime, dEndTime, cdg)
                    Return True

                Case EditStyle.ACT
                    'Returns the Activity if it had been created
                    Dim CreatedActivity As Act.Framework.Activities.Activity = Nothing
                    Dim cActivityTemplate As Act.Framework.Activities.ActivityTemplate = Nothing

                    ' This CreateActivity overload puts the start, end and grantor on the template
                    ' in one call, before the view's contacts and links are added.
                    cActivityTemplate = HostFramework.Activities.CreateActivity(aActivityType, dStartTime, dEndTime, cdg)

                    Activities.SetContactsandAssociations(HostApplication, HostFramework, cActivityTemplate)

                    cActivityTemplate.Update()

                    CreatedActivity = Activities.GetActivityByGuid(HostFramework,
                                                      cActivityTemplate.ActivityId,
                                                      Act.Framework.Activities.FirstInstanceRestriction.MostRecent,
                                                      True)

                    If Activities.EditActivityExtened(HostFramework, EntityDataMode, CreatedActivity, True, cEntityManagerExtended, cEntityManagerRelation) Then
                        Return True
                    Else
                        Return False
                    End If

            End Select

        Catch ex As System.Exception
            LogError.Write(ex, "usrViewCalendar:NewActivity")
        End Try
    End Function


    ''' <summary>
    ''' Builds and saves a fully described activity before any editor opens, whichever style is
    ''' chosen. The view links, regarding text, location, matched priority, banner color and alarm
    ''' settings are set on the template, then Update saves it and it is reloaded by ActivityId.
    ''' Both styles then open EditActivityExtened. ACT returns its result, while NEW_STYLE always
    ''' returns True. A logged exception ends the function with False.
    ''' </summary>
    Public Shared Function NewActivity(ByVal HostApplication As Act.UI.ActApplication,
                                       ByVal HostFramework As Act.Framework.ActFramework,
                                        ByVal EntityDataMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityDataMode,
                                        ByVal ActivityType As Act.Framework.Activities.ActivityType,
                                        ByVal StartTime As System.DateTime,
                                        ByVal EndTime As System.DateTime,
                                        ByVal ScheduledFor As Act.Framework.CalendarDelegates.CalendarDelegateGrantor,
                                        ByVal Regarding As System.String,
                                        ByVal Location As System.String,
                                        ByVal Priority As System.String,
                                        ByVal BannerColor As System.Drawing.Color,
                                        ByVal Alarmed As Boolean,
                                        ByVal AlarmLeadMinutes As Integer,
                                        ByVal cEditStyle As Activities.EditStyle,
                                       ByVal cEntityManagerExtended As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex),
                                       ByVal cEntityManagerRelation As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)) As Boolean

        Try

            'Returns the Activity if it had been created
            Dim CreatedActivity As Act.Framework.Activities.Activity = Nothing
            Dim cActivityTemplate As Act.Framework.Activities.ActivityTemplate = Nothing


            cActivityTemplate = HostFramework.Activities.CreateActivity(ActivityType, StartTime, EndTime, ScheduledFor)
            Activities.SetContactsandAssociations(HostApplication, HostFramework, cActivityTemplate)

            cActivityTemplate.Regarding = Regarding
            cActivityTemplate.Location = Location

            ' Priority names are compared case-insensitively with the list from
            ' GetActivityPriorities, and the first match wins. For example, a Priority of "high"
            ' matches a priority named "High" because both sides become "HIGH". With no match, the
            ' template keeps the priority that CreateActivity gave it.
            Dim Priorities() As Act.Framework.Activities.ActivityPriority = HostFramework.Activities.GetActivityPriorities(True)
            ' CustomPriority is typed Object, so its name member is resolved at run time. A
            ' Nothing Priority makes ToUpper throw once the list has an entry, and the Catch then
            ' logs it and returns False before Update runs.
            Dim CustomPriority As Object
            Dim i As Integer

            For i = 0 To Priorities.Length - 1
                CustomPriority = Priorities(i)
                If CustomPriority.name.ToString.ToUpper = Priority.ToUpper Then
                    cActivityTemplate.Priority = CType(CustomPriority, Act.Framework.Activities.ActivityPriority)
                    Exit For
                End If
            Next i


            ' Nothing for a Color is the default Color value, so Color.Empty leaves the template's
            ' banner color as created, and any other color is applied.
            If Not BannerColor = Nothing Then
                cActivityTemplate.BannerColor = BannerColor
            End If

            cActivityTemplate.IsAlarmed = Alarmed
            ' LeadMinutes is stored even when Alarmed is False.
            cActivityTemplate.LeadMinutes = AlarmLeadMinutes

            cActivityTemplate.Update()


            CreatedActivity = Activities.GetActivityByGuid(HostFramework,
                                              cActivityTemplate.ActivityId,
                                              Act.Framework.Activities.FirstInstanceRestriction.MostRecent,
                                              True)


            Select Case cEditStyle
                Case EditStyle.NEW_STYLE

                    ' NEW_STYLE here does not open the host dialog. The saved activity goes
                    ' through EditActivity with EditStyle.ACT, which reaches EditActivityExtened
                    ' with False, and True is returned whatever that edit yields.
                    Activities.EditActivity(HostFramework, EntityDataMode, CreatedActivity, False, EditStyle.ACT, cEntityManagerExtended, cEntityManagerRelation)
                    Return True

                Case EditStyle.ACT
                    If Activities.EditActivityExtened(HostFramework, EntityDataMode, CreatedActivity, True, cEntityManagerExtended, cEntityManagerRelation) Then
                        Return True
                    Else
                        Return False
                    End If
            End Select

        Catch ex As System.Exception
            LogError.Write(ex, "usrViewCalendar:NewActivity")
        End Try
    End Function


    ''' <summary>
    ''' Opens an existing activity for editing. For a Nothing activity it only offers to go to a
    ''' contact. A cleared activity needs the user's agreement to unclear it first. It returns True
    ''' only when the chosen editor reports success, and every other path, including logged
    ''' exceptions, reaches the final Return False.
    ''' </summary>
    Public Shared Function EditActivity(ByVal HostFramework As Act.Framework.ActFramework,
                                    ByVal EntityDataMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityDataMode,
                                        ByVal Activity As Act.Framework.Activities.Activity,
                                        ByVal lShowDetails As Boolean,
                                        ByVal EditStyle As Activities.EditStyle,
                                            ByVal cEntityManagerExtended As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex),
                                            ByVal cEntityManagerRelation As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)) As Boolean

        Try

            If Activity Is Nothing Then
                Dim msg As String = "Can not edit a date event from the calendar."
                Try
                    ' The inner Try only assigns a literal, so msg always ends as this shorter
                    ' text.
                    msg = "Can not edit from the calendar."

                Catch ex As Exception

                End Try

                ' Chr(13) is a carriage return, putting the question on its own line. On Yes,
                ' ShowContact runs only when CommonPlugin.ACTAPP is set.
                If MessageBox.Show(msg & Chr(13) & "Go to the contact and edit this date?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                    Dim cContact As Act.Framework.Contacts.Contact = Nothing
                    If CommonPlugin.ACTAPP IsNot Nothing Then
                        ACTAPPFunctions.ShowContact(CommonPlugin.ACTAPP, cContact)
                    End If
                End If

            Else
                Dim lCanEdit As Boolean = False
                ' A cleared activity becomes editable only when UnClearActivity returns Yes. An
                ' activity that is not cleared is editable in both organizer branches, so
                ' IsLoggedUserOrganizer does not change the outcome.
                If Activity.IsCleared = True Then
                    If CommonPlugin.ACTAPP.UIActivityManager.UnClearActivity(Activity) = Windows.Forms.DialogResult.Yes Then
                        lCanEdit = True
                    End If
                Else
                    If Activity.IsLoggedUserOrganizer Then
                        lCanEdit = True
                    Else
                        lCanEdit = True
                    End If
                End If

                ' lCanEdit gates only NEW_STYLE, and when it is False there, control leaves the
                ' Select and the method returns False. The ACT case calls EditActivityExtened
                ' without consulting lCanEdit.
                Select Case EditStyle
                    Case Activities.EditStyle.NEW_STYLE
                        If lCanEdit Then
                            ' Only DialogResult.OK counts as success; Cancel or any other result
                            ' returns False.
                            If CommonPlugin.ACTAPP.UIActivityManager.EditActivity(Activity, lShowDetails) = Windows.Forms.DialogResult.OK Then
                                Return True
                            Else
                                Return False
                            End If
                        End If
                    Case Activities.EditStyle.ACT
                        Return Activities.EditActivityExtened(HostFramework, EntityDataMode, Activity, False, cEntityManagerExtended, cEntityManagerRelation)
                End Select
            End If

        Catch ex As System.Exception
            LogError.Write(ex, "usrViewCalendar:EditActivity")
        End Try

        Return False

    End Function


    ''' <summary>
    ''' Edits the item behind a calendar appointment, whose Tag is read as either a Contact or an
    ''' Activity. A Contact leads to a message offering to open that contact. An Activity follows
    ''' the same unclear rule as the other overload, but here lCanEdit gates both styles.
    ''' </summary>
    Public Shared Function EditActivity(ByVal HostFramework As Act.Framework.ActFramework,
                                        ByVal cAppointment As ScheduleAppointment,
                                        ByVal EntityDataMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityDataMode,
                                        ByVal lShowDetails As Boolean,
                                        ByVal cEditStyle As Activities.EditStyle,
                                        ByVal cEntityManagerExtended As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex),
                                        ByVal cEntityManagerRelation As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)) As Boolean

        Try
            ' TypeOf is False for a Nothing Tag, so a Nothing Tag takes the Activity branch.
            If TypeOf (cAppointment.Tag) Is Act.Framework.Contacts.Contact Then
                Dim msg As String = "Can not edit a date event from the calendar."
                Try
                    ' The message quotes the appointment's Type value after its first 11
                    ' characters, so a 15-character value contributes its last 4 and an
                    ' 11-character value contributes nothing. A shorter or missing value throws,
                    ' and the empty Catch keeps the default message.
                    msg = "Can not edit '" + cAppointment.GetValue("Type").substring(11) + "' from the calendar."

                Catch ex As Exception

                End Try

                If MessageBox.Show(msg & Chr(13) & "Go to the contact and edit this date?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                    ACTAPPFunctions.ShowContact(CommonPlugin.ACTAPP, CType(cAppointment.Tag, Act.Framework.Contacts.Contact))
                End If
            Else
                Dim cActivity As Act.Framework.Activities.Activity
                ' CType succeeds for an Activity or Nothing. Any other Tag type throws here, and
                ' the outer Catch logs it before the method returns False.
                cActivity = CType(cAppointment.Tag, Act.Framework.Activities.Activity)

                If Not cActivity Is Nothing Then

                    Dim lCanEdit As Boolean = False
                    If cActivity.IsCleared = True Then
                        If CommonPlugin.ACTAPP.UIActivityManager.UnClearActivity(cActivity) = Windows.Forms.DialogResult.Yes Then
                            lCanEdit = True
                        End If
                    Else
                        If cActivity.IsLoggedUserOrganizer Then
                            lCanEdit = True
                        Else
                            lCanEdit = True
                        End If
                    End If

                    ' A declined unclear leaves lCanEdit False, so neither style runs and the
                    ' method returns False.
                    If lCanEdit Then
                        Select Case cEditStyle
                            Case Activities.EditStyle.NEW_STYLE
                                If CommonPlugin.ACTAPP.UIActivityManager.EditActivity(cActivity, lShowDetails) = DialogResult.OK Then
                                    Return True
                                Else
                                    Return False
                                End If
                            Case Activities.EditStyle.ACT
                                ' lShowDetails reaches only the NEW_STYLE dialog; the ACT editor
                                ' always gets False as its fourth argument, as in the other
                                ' EditActivity.
                                Return Activities.EditActivityExtened(HostFramework, EntityDataMode, cActivity, False, cEntityManagerExtended, cEntityManagerRelation)
                        End Select
                    End If
                Else
                    'This function had an invalid Tag Type.
                    'Do not proceed to edit the activity.
                    MessageBox.Show("ERROR 1103: The appointment schedule on " & cAppointment.StartTime.ToString & " for: " & cAppointment.Text & " could not be found. The calendar will automatically be refreshed.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                End If
            End If

        Catch ex As System.Exception
            LogError.Write(ex, "usrViewCalendar:EditActivity")
        End Try

        ' Paths that do not return earlier end here, including the contact prompt, the
        ' missing-activity message and logged exceptions.
        Return False

    End Function

End Class
