' Shared helpers for Act framework activities. They build empty DataTables for activity lists,
' either from a fixed column set or from column metadata read through OleDb, and they add an
' optional LocalTime column to a Janus grid. They also fill an ActivityTemplate's contacts,
' companies, groups and opportunity from the host application's current view. The NewActivity
' overloads either pass the request to Act's own scheduling dialog and return at once, or follow a
' fixed order: create a template, set its fields and contacts, save it with Update, read the saved
' Activity back, and open it in EditActivityExtened. Errors in the schema and grid helpers are
' rethrown, while the NewActivity and SetContactsandAssociations methods log through LogError and
' return Nothing.
#Region "Imports"
Imports System.Net.Mail
Imports System.Runtime.InteropServices
Imports Act
Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.Framework.ActImports
Imports Act.Framework.Contacts
Imports Act.Framework.Opportunities
Imports Act.Framework.CustomEntities
Imports Act.Shared
Imports Gallanex.Common.Utilities

#End Region
Partial Public Class Activities

#Region " Methods "

    ''' <summary>
    ''' Returns a new table named TableName with a fixed set of columns and no rows or primary key.
    ''' Columns come in two naming families: upper-case database-style names and names prefixed with
    ''' "ACTIVITY ". Some values appear under several spellings, such as IsCleared, "Is Cleared" and
    ''' Cleared, and each spelling is a separate column that a row must fill on its own.
    ''' </summary>
    Public Shared Function GetDataTableFromFieldDescriptors(ByVal HostFramework As ActFramework, ByVal TableName As String) As DataTable
        Try
            Dim dt As New DataTable(TableName)

            ' Typed as Guid with no key or unique constraint, so the table itself does not stop
            ' two rows from carrying the same activity id.
            dt.Columns.Add("ACTIVITY ACTIVITYID", GetType(Guid))

            ' Typed Object, so any value, including a framework object, can be stored here without
            ' conversion.
            dt.Columns.Add("ACTActivity", GetType(System.Object))
            dt.Columns.Add("PRIORITY", GetType(System.String))
            dt.Columns.Add("ACTIVITY_TYPE", GetType(System.String))
            dt.Columns.Add("CREATE_DATE", GetType(System.DateTime))
            dt.Columns.Add("EDIT_DATE", GetType(System.DateTime))
            dt.Columns.Add("END_DATE_TIME", GetType(System.DateTime))
            dt.Columns.Add("IS_CLEARED", GetType(System.Boolean))
            ' TIMELESS is a String here, while "ACTIVITY IsTimeless" further down is a Boolean, so
            ' the two need differently typed values.
            dt.Columns.Add("TIMELESS", GetType(System.String))
            dt.Columns.Add("LAST_EDITED_BY", GetType(System.String))
            dt.Columns.Add("ORGANIZER", GetType(System.String))
            ' IS_PRIVATE takes an Int16, while "ACTIVITY IsPrivate" and "ACTIVITY Private" take
            ' Booleans. A value assigned here must be convertible to Int16, or the DataRow
            ' assignment throws.
            dt.Columns.Add("IS_PRIVATE", GetType(System.Int16))
            dt.Columns.Add("RECORD_CREATOR", GetType(System.String))
            dt.Columns.Add("START_DATE_TIME", GetType(System.DateTime))

            dt.Columns.Add("ACTIVITY START_DATE_TIME", GetType(System.DateTime))
            dt.Columns.Add("ACTIVITY AssociatedWith", GetType(System.String))
            dt.Columns.Add("ACTIVITY TimeZone", GetType(System.String))
            dt.Columns.Add("ACTIVITY AlarmDue", GetType(System.String))
            dt.Columns.Add("ACTIVITY CreateDate", GetType(System.DateTime))
            dt.Columns.Add("ACTIVITY ContactCount", GetType(System.Int32))
            dt.Columns.Add("ACTIVITY Date", GetType(System.DateTime))
            dt.Columns.Add("ACTIVITY Details", GetType(System.Object))
            dt.Columns.Add("ACTIVITY DetailsIcon", GetType(System.Object))
            dt.Columns.Add("ACTIVITY Duration", GetType(System.String))
            ' DurationValue is Int64, but DurationValueHours is Int32 and Duration is a String, so
            ' the three duration columns are not interchangeable.
            dt.Columns.Add("ACTIVITY DurationValue", GetType(System.Int64))
            dt.Columns.Add("ACTIVITY DurationValueHours", GetType(System.Int32))
            dt.Columns.Add("ACTIVITY DurationDaysUp", GetType(System.String))
            dt.Columns.Add("ACTIVITY EditDate", GetType(System.DateTime))
            dt.Columns.Add("ACTIVITY EndTime", GetType(System.DateTime))
            dt.Columns.Add("ACTIVITY AttachmentFile", GetType(System.String))
            dt.Columns.Add("ACTIVITY HasAttachment", GetType(System.Boolean))
            dt.Columns.Add("ACTIVITY InvitationStatus", GetType(System.String))
            dt.Columns.Add("ACTIVITY IsAlarmed", GetType(System.Boolean))
            dt.Columns.Add("ACTIVITY Alarmed", GetType(System.Boolean))
            dt.Columns.Add("ACTIVITY IsCleared", GetType(System.Boolean))
            dt.Columns.Add("ACTIVITY Is Cleared", GetType(System.Boolean))
            dt.Columns.Add("ACTIVITY Cleared", GetType(System.Boolean))
            dt.Columns.Add("ACTIVITY IsInvitationAcknowledged", GetType(System.Boolean))
            dt.Columns.Add("ACTIVITY IsPrivate", GetType(System.Boolean))
            dt.Columns.Add("ACTIVITY Private", GetType(System.Boolean))
            dt.Columns.Add("ACTIVITY IsTimeless", GetType(System.Boolean))
            dt.Columns.Add("ACTIVITY LeadMinutes", GetType(System.Int32))
            dt.Columns.Add("ACTIVITY Location", GetType(System.String))
            dt.Columns.Add("ACTIVITY OccurTime", GetType(System.DateTime))
            dt.Columns.Add("ACTIVITY LocalTime", GetType(System.DateTime))
            dt.Columns.Add("ACTIVITY OccurEndTime", GetType(System.DateTime))
            dt.Columns.Add("ACTIVITY OriginalTime", GetType(System.DateTime))
            dt.Columns.Add("ACTIVITY Organizer", GetType(System.String))
            dt.Columns.Add("ACTIVITY PriorityName", GetType(System.String))
            dt.Columns.Add("ACTIVITY PrioritySortId", GetType(System.Int32))
            dt.Columns.Add("ACTIVITY Regarding", GetType(System.String))
            dt.Columns.Add("ACTIVITY Recurringspec", GetType(System.String))
            dt.Columns.Add("ACTIVITY Recurring", GetType(System.Boolean))
            dt.Columns.Add("ACTIVITY Resources", GetType(System.String))
            dt.Columns.Add("ACTIVITY ScheduledBy", GetType(System.String))
            dt.Columns.Add("ACTIVITY ScheduledFor", GetType(System.String))
            dt.Columns.Add("ACTIVITY ScheduledWith", GetType(System.String))
            dt.Columns.Add("ACTIVITY ScheduledWithCompany", GetType(System.String))
            dt.Columns.Add("ACTIVITY ScheduledWithEmail", GetType(System.String))
            dt.Columns.Add("ACTIVITY ScheduledWithPhone", GetType(System.String))
            dt.Columns.Add("ACTIVITY ScheduledWithPhoneExt", GetType(System.String))
            dt.Columns.Add("ACTIVITY StartTimeWeek", GetType(System.Int32))
            dt.Columns.Add("ACTIVITY StartTimeMonth", GetType(System.Int32))
            dt.Columns.Add("ACTIVITY StartTime", GetType(System.DateTime))
            dt.Columns.Add("ACTIVITY Time", GetType(System.DateTime))
            dt.Columns.Add("ACTIVITY TimeAndDurationString", GetType(System.String))
            dt.Columns.Add("ACTIVITY TimeString", GetType(System.String))
            dt.Columns.Add("ACTIVITY TypeName", GetType(System.String))

            ' Each call builds a separate table instance, so callers can add rows without
            ' affecting tables returned by earlier calls.
            Return dt
        Catch ex As System.Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Builds an empty table whose columns mirror the result columns of an activity-contact join.
    ''' It asks the provider for metadata only and fetches no rows.
    ''' </summary>
    Public Shared Function GetDataTableSchemaOnly(CurrentConnectionString As String, isExtended As Boolean) As DataTable

        Dim l_OleDbConnection As System.Data.OleDb.OleDbConnection = Nothing
        Dim l_OleDbCommand As System.Data.OleDb.OleDbCommand = Nothing
        Dim l_OleDbDataReader As System.Data.OleDb.OleDbDataReader = Nothing
        Try
            l_OleDbConnection = New System.Data.OleDb.OleDbConnection
            l_OleDbCommand = New System.Data.OleDb.OleDbCommand
            l_OleDbConnection.ConnectionString = CurrentConnectionString
            l_OleDbConnection.Open()
            l_OleDbCommand.Connection = l_OleDbConnection
            l_OleDbCommand.CommandText = "SELECT * FROM ACTIVITY"
            ' The non-extended query joins ACTIVITY to CONTACT through CONTACT_ACTIVITY. The
            ' extended query also joins TOOLKITEXTENDED_ACTV on ParentEntityID, so its columns are
            ' added to the schema as well.
            If Not isExtended Then
                l_OleDbCommand.CommandText = " SELECT        ACTIVITY.*, CONTACT.*  FROM            ACTIVITY, CONTACT_ACTIVITY, CONTACT  WHERE        ACTIVITY.ACTIVITYID = CONTACT_ACTIVITY.ACTIVITYID AND CONTACT_ACTIVITY.CONTACTID = CONTACT.CONTACTID"
            Else
                l_OleDbCommand.CommandText = " SELECT        ACTIVITY.*, CONTACT.*, TOOLKITEXTENDED_ACTV.*  FROM            ACTIVITY, CONTACT_ACTIVITY, CONTACT, TOOLKITEXTENDED_ACTV  WHERE        ACTIVITY.ACTIVITYID = CONTACT_ACTIVITY.ACTIVITYID AND   CONTACT_ACTIVITY.CONTACTID = CONTACT.CONTACTID AND ACTIVITY.ACTIVITYID = TOOLKITEXTENDED_ACTV.ParentEntityID"

            End If

            ' With CommandBehavior.SchemaOnly the provider returns column information only, so no
            ' data rows are read, whatever the tables contain.
            l_OleDbDataReader = l_OleDbCommand.ExecuteReader(CommandBehavior.SchemaOnly)

            ' GetSchemaTable yields one row per result column, carrying fields such as ColumnName,
            ' DataType, IsUnique, AllowDBNull and IsAutoIncrement, which the loop below reads.
            Dim l_schemaTable As DataTable = l_OleDbDataReader.GetSchemaTable()
            Dim Dt = New DataTable("ACTIVITY")

            ' This variable will be used to store the list of columns for a table
            Dim l_columnList As New List(Of DataColumn)

            ' Iterate the DataRowCollection from schemaTable
            ' to create column information
            If l_schemaTable IsNot Nothing Then
                ' Each schema row becomes a DataColumn. Because ACTIVITY.*, CONTACT.* and the
                ' extended table can expose the same column name, only the first one met in
                ' schema-row order is added. For example, if two joined tables both have a column
                ' X, the second X is created but never attached to Dt.
                For Each row As DataRow In l_schemaTable.Rows
                    ' Read the Column Name from "ColumnName"
                    Dim columnName As String = Convert.ToString(row("ColumnName"))

                    ' Create a new column with ColumnName and DataType
                    Dim column As New DataColumn(columnName, CType(row("DataType"), Type))

                    ' Set other properties of the column, if required
                    column.Unique = CType(row("IsUnique"), Boolean)
                    ' These flags are copied onto the empty table and are enforced when rows are
                    ' added later. A Unique column rejects a repeated value, and a column with
                    ' AllowDBNull False rejects DBNull.
                    column.AllowDBNull = CType(row("AllowDBNull"), Boolean)
                    column.AutoIncrement = CType(row("IsAutoIncrement"), Boolean)

                    ' Add the column object to the output columns list
                    l_columnList.Add(column)

                    ' The output table will have one
                    ' and only one column of each name
                    If Dt.Columns(columnName) Is Nothing Then
                        ' Dt.Columns(name) returns Nothing when no column of that name exists, so
                        ' this check keeps the later duplicates out and prevents
                        ' DataColumnCollection.Add from throwing on a repeated name.
                        Dt.Columns.Add(column)
                    End If
                Next
            End If


            ' Close data reader
            l_OleDbDataReader.Close()

            ' Close connection
            l_OleDbConnection.Close()

            ' The returned table is always named "ACTIVITY", whichever query was used, and holds
            ' columns only.
            Return Dt


        Catch ex As System.Exception
            Throw ex
        Finally
            ' The Finally block also runs after the Return above and after any exception. It
            ' closes the reader and disposes the command and connection even if Open or
            ' ExecuteReader failed partway.
            If l_OleDbDataReader IsNot Nothing Then l_OleDbDataReader.Close()
            If l_OleDbCommand IsNot Nothing Then l_OleDbCommand.Dispose()
            If l_OleDbConnection IsNot Nothing Then l_OleDbConnection.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Adds a hidden "LocalTime" column to the grid's root table. The column is listed in the field
    ''' chooser, so the user can turn it on, and it binds by DataMember to a source field named
    ''' LocalTime.
    ''' </summary>
    Public Shared Sub AddColumnForCustomFields(ByVal mGrid As Janus.Windows.GridEX.GridEX)
        Try

            ' Lookup by key makes repeated calls harmless: a grid that already has the column is
            ' left unchanged instead of receiving a second column with the same key.
            If mGrid.RootTable.Columns("LocalTime") Is Nothing Then
                Dim mcol As Janus.Windows.GridEX.GridEXColumn
                mcol = New Janus.Windows.GridEX.GridEXColumn
                mcol.Caption = "LocalTime"
                mcol.DataMember = "LocalTime"
                mcol.Key = "LocalTime"
                mcol.Tag = "WEB_SERVICE"
                mcol.ShowInFieldChooser = True
                mcol.Visible = False
                mGrid.RootTable.Columns.Add(mcol)

            End If
        Catch ex As Exception
            ' Plain Throw rethrows the caught exception with its original stack trace.
            Throw
        End Try

    End Sub
    Public Shared Function GetActivitySkinNamePreference(strFolder As String, ActivityType As ActivityType) As String
        Try

            Dim strSkinFileName = String.Empty
            Dim strSkinName = String.Empty

            Return strSkinFileName
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Fills the template's contacts and links companies, groups or an opportunity according to the
    ''' host's current view, starting from the given contact list. Being a Function with no return
    ''' type, it returns Nothing. Exceptions are logged and swallowed, so the template keeps
    ''' whatever was set before the failure.
    ''' </summary>
    Public Shared Function SetContactsandAssociations(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As ActFramework, ByVal cActivityTemplate As ActivityTemplate, ByVal cContactList As ContactList)
        Try


            If Not HostApplication Is Nothing Then
                ' Contacts are set from the list first. Every view except the opportunity view
                ' keeps these contacts, and the Case Else branch adds nothing further.
                cActivityTemplate.ActivityContacts = New ActivityContactCollection(cContactList)
                ' The view name is matched as an exact string, so any view not listed here leaves
                ' the template with the list contacts only.
                Select Case HostApplication.CurrentViewName
                    Case "Act.UI.IContactDetailView"
                        ' Only the company of the first contact is linked. For example, a list of
                        ' three contacts from two companies links just the company of Item(0), and
                        ' an empty list links no company.
                        If cContactList.Count > 0 Then
                            Dim cCompany As Act.Framework.Companies.Company = Companies.GetCompanyByGuid(HostFramework, cContactList.Item(0).CompanyID)
                            If Not cCompany Is Nothing Then
                                cActivityTemplate.SetCompanies(HostFramework.Companies.GetCompanyAsCompanyList(cCompany))
                            End If
                        End If
                    Case "Act.UI.ICompanyDetailView"
                        ' CurrentCompany is not checked for Nothing here. Any exception from this
                        ' call ends in the Catch below, with the contacts already set.
                        cActivityTemplate.SetCompanies(HostFramework.Companies.GetCompanyAsCompanyList(HostApplication.ApplicationState.CurrentCompany))
                    Case "Act.UI.IGroupDetailView"
                        cActivityTemplate.SetGroups(HostFramework.Groups.GetGroupAsGroupList(HostApplication.ApplicationState.CurrentGroup))

                    Case "Act.UI.IOpportunityDetailView"
                        Dim cOpp As Act.Framework.Opportunities.Opportunity = HostApplication.ApplicationState.CurrentOpportunity
                        If Not cOpp Is Nothing Then
                            Dim cOppContacts = cOpp.GetContacts(Nothing)
                            ' In the opportunity view, the list contacts are replaced by the
                            ' opportunity's own contacts.
                            cActivityTemplate.ActivityContacts = New ActivityContactCollection(cOppContacts)
                            ' CallByName resolves the method by name at run time, late-bound. If
                            ' the member is missing or the call fails, the exception is logged
                            ' below after the contacts have already been replaced.
                            Dim cOpportunities As Act.Framework.Opportunities.OpportunityList = CallByName(HostFramework.Opportunities, "GetOpportunityAsOpportunityList", CallType.Method, cOpp)
                            CallByName(cActivityTemplate, "SetOpportunities", CallType.Method, cOpportunities)

                        End If
                    Case Else

                End Select
            Else
                ' Without a host application the contact list is ignored, and the template gets
                ' the single record returned by GetMyRecord.
                cActivityTemplate.ActivityContacts = New ActivityContactCollection(HostFramework.Contacts.GetContactAsContactList(HostFramework.Contacts.GetMyRecord))
            End If
        Catch ex As Exception
            LogError.Write(ex, "SetContactsBasedonView")
        End Try

    End Function

    ''' <summary>
    ''' Same view-based association as the overload above, except that the contacts come from the
    ''' application's current contact instead of a supplied list.
    ''' </summary>
    Public Shared Function SetContactsandAssociations(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As ActFramework, ByVal cActivityTemplate As ActivityTemplate)
        Try

            If Not HostApplication Is Nothing Then
                ' The current contact is wrapped in a one-item list. This line runs before the
                ' view switch, so the contacts stay set even if a later step fails.
                cActivityTemplate.ActivityContacts = New ActivityContactCollection(HostFramework.Contacts.GetContactAsContactList(HostApplication.ApplicationState.CurrentContact))

                Select Case HostApplication.CurrentViewName
                    Case "Act.UI.IContactDetailView"
                        ' CurrentContact is used here without a check for Nothing. If it is
                        ' Nothing, the exception is logged by the Catch and no company is linked.
                        Dim cCompany As Act.Framework.Companies.Company = Companies.GetCompanyByGuid(HostFramework, HostApplication.ApplicationState.CurrentContact.CompanyID)
                        If Not cCompany Is Nothing Then
                            cActivityTemplate.SetCompanies(HostFramework.Companies.GetCompanyAsCompanyList(cCompany))
                        End If
                    Case "Act.UI.ICompanyDetailView"
                        cActivityTemplate.SetCompanies(HostFramework.Companies.GetCompanyAsCompanyList(HostApplication.ApplicationState.CurrentCompany))
                    Case "Act.UI.IGroupDetailView"
                        cActivityTemplate.SetGroups(HostFramework.Groups.GetGroupAsGroupList(HostApplication.ApplicationState.CurrentGroup))
                    Case "Act.UI.IOpportunityDetailView"
                        Dim cOpp As Act.Framework.Opportunities.Opportunity = HostApplication.ApplicationState.CurrentOpportunity
                        If Not cOpp Is Nothing Then
                            Dim cOppContacts = cOpp.GetContacts(Nothing)
                            cActivityTemplate.ActivityContacts = New ActivityContactCollection(cOppContacts)
                            Dim cOpportunities As Act.Framework.Opportunities.OpportunityList = CallByName(HostFramework.Opportunities, "GetOpportunityAsOpportunityList", CallType.Method, cOpp)
                            CallByName(cActivityTemplate, "SetOpportunities", CallType.Method, cOpportunities)
                        End If
                    Case Else

                End Select
            Else
                cActivityTemplate.ActivityContacts = New ActivityContactCollection(HostFramework.Contacts.GetContactAsContactList(HostFramework.Contacts.GetMyRecord))
            End If
        Catch ex As Exception
            LogError.Write(ex, "SetContactsBasedonView")
        End Try

    End Function

    ''' <summary>
    ''' Opens Act's own scheduling dialog for the given contacts instead of creating a record
    ''' directly. With no return type it returns Nothing, and any exception is rethrown to the
    ''' caller.
    ''' </summary>
    Public Shared Function CreateActivity(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As ActFramework, ByVal aActivityType As ActivityType, ByVal cContactList As ContactList)
        Try
            ' A missing activity type falls back to the standard Call type, so the dialog always
            ' receives a type.
            If aActivityType Is Nothing Then
                aActivityType = HostFramework.Activities.GetActivityType(StandardActivityType.Call)
            End If
            HostApplication.UIActivityManager.ScheduleNewActivity(aActivityType, cContactList)

        Catch ex As Exception
            Throw ex
        End Try

    End Function


    Public Shared Function NewActivity(HostApplication As Act.UI.ActApplication,
                                       HostFramework As ActFramework,
                                       EntityDataMode As GallanexEnumorators.EntityDataMode,
                                       aActivityType As ActivityType,
                                       cEditStyle As EditStyle,
                                       cEntityManagerExtended As CustomSubEntityManager(Of CustomSubEntityGallanex),
                                       cEntityManagerRelation As CustomSubEntityManager(Of CustomSubEntityGallanex)
                                       ) As Activity
        Try

            ' Only the ACT style returns early. Impact and every other value fall through to the
            ' creation code below. This overload has no mobile override.
            Select Case cEditStyle
                Case EditStyle.ACT
                    ' Act's dialog handles saving itself, so Nothing is returned whether or not
                    ' the user saves an activity there.
                    HostApplication.UIActivityManager.ScheduleNewActivity(aActivityType)
                    Return Nothing
                Case EditStyle.Impact
                Case Else
                    'do nothing
            End Select
            Dim cActivity As Activity = Nothing


            Dim cActivityTemplate As ActivityTemplate = Nothing
            cActivityTemplate = HostFramework.Activities.CreateActivity(aActivityType)


            ' The new activity is saved without an alarm.
            cActivityTemplate.IsAlarmed = False

            Call SetContactsandAssociations(HostApplication, HostFramework, cActivityTemplate)


            ' Update must run before the lookup on the next line, which reads the stored activity
            ' back.
            cActivityTemplate.Update()
            ' Unlike the overloads that use the template's ActivityId, this one takes the record
            ' returned by GetLastActivityCreated.
            cActivity = GetLastActivityCreated(HostFramework)

            ' The activity is already saved at this point. If the editor returns False, the caller
            ' gets Nothing, but the stored activity still exists.
            If EditActivityExtened(HostApplication, HostFramework, EntityDataMode, cActivity, True, cEntityManagerExtended, cEntityManagerRelation, cEditStyle) Then
                Return cActivity
            Else
                Return Nothing
            End If
        Catch ex As System.Exception
            ' After logging, control continues to the final Return, so any failure yields Nothing.
            LogError.Write(ex, "usrViewCalendar:NewActivity")

        End Try
        Return Nothing
    End Function

    Public Shared Function NewActivity(HostApplication As Act.UI.ActApplication,
                                       HostFramework As ActFramework,
                                       EntityDataMode As GallanexEnumorators.EntityDataMode,
                                       aActivityType As ActivityType,
                                       cEditStyle As EditStyle,
                                       cEntityManagerExtended As CustomSubEntityManager(Of CustomSubEntityGallanex),
                                       cEntityManagerRelation As CustomSubEntityManager(Of CustomSubEntityGallanex),
                                       cContactList As ContactList
                                       ) As Activity

        Try

            ' On mobile the style is forced to Mobile. The ACT branch is never taken there, and
            ' Mobile uses the Impact branch of this overload.
            If Computer.isMobile Then cEditStyle = EditStyle.Mobile
            Select Case cEditStyle
                Case EditStyle.ACT
                    HostApplication.UIActivityManager.ScheduleNewActivity(aActivityType, cContactList)

                    Return Nothing
                Case EditStyle.Impact, EditStyle.Mobile

                    Dim cActivity As Activity = Nothing


                    Dim cActivityTemplate As ActivityTemplate = Nothing
                    cActivityTemplate = HostFramework.Activities.CreateActivity(aActivityType)

                    ' The contacts are set here and then set again from the same list inside
                    ' SetContactsandAssociations. In the opportunity view that call replaces them
                    ' with the opportunity's contacts.
                    cActivityTemplate.ActivityContacts = New ActivityContactCollection(cContactList)

                    Call SetContactsandAssociations(HostApplication, HostFramework, cActivityTemplate, cContactList)

                    ' The template is stored and read back as an Activity before the editor opens.
                    cActivityTemplate.Update()
                    ' The saved record is fetched by the template's own ActivityId, so the editor
                    ' opens the activity this call created.
                    cActivity = GetActivityByGuid(HostFramework, cActivityTemplate.ActivityId, FirstInstanceRestriction.FirstInstance, True)
                    If EditActivityExtened(HostApplication, HostFramework, EntityDataMode, cActivity, True, cEntityManagerExtended, cEntityManagerRelation, cEditStyle) Then
                        Return cActivity
                    Else
                        Return Nothing

                    End If
                ' Any other style reaches here, and Nothing is returned without any
                ' activity being created.
                Case Else
                    'do nothing
            End Select

        Catch ex As System.Exception
            LogError.Write(ex, "usrViewCalendar:NewActivity")

        End Try
        Return Nothing
    End Function
    Public Shared Function NewActivity(HostApplication As Act.UI.ActApplication,
                                       HostFramework As ActFramework,
                                       EntityDataMode As GallanexEnumorators.EntityDataMode,
                                       aActivityType As ActivityType,
                                       startTime As Date,
                                       endTime As Date,
                                       ContactList As ContactList,
                                       cEditStyle As EditStyle,
                                       cEntityManagerExtended As CustomSubEntityManager(Of CustomSubEntityGallanex),
                                       cEntityManagerRelation As CustomSubEntityManager(Of CustomSubEntityGallanex)
                                       ) As Activity
        Try

            ' Here, unlike the overload before it, a Mobile style reaches Case Else and still
            ' falls through to the creation code below. Every style except ACT creates the
            ' activity.
            If Computer.isMobile Then cEditStyle = EditStyle.Mobile

            Select Case cEditStyle
                Case EditStyle.ACT
                    ' In the ACT style the times and contacts go straight to Act's dialog, and the
                    ' method returns Nothing without saving anything itself.
                    HostApplication.UIActivityManager.ScheduleNewActivity(aActivityType, startTime, endTime, ContactList)

                    Return Nothing
                Case EditStyle.Impact

                    'do nothing
                Case Else

            End Select

            Dim cActivity As Activity = Nothing


            Dim cActivityTemplate As ActivityTemplate = Nothing
            cActivityTemplate = HostFramework.Activities.CreateActivity(aActivityType)
            ' The start and end times are copied onto the template before it is saved, so the
            ' stored activity carries the requested slot.
            cActivityTemplate.StartTime = startTime
            cActivityTemplate.EndTime = endTime

            ' Contacts come only from the supplied list. This overload does not call
            ' SetContactsandAssociations, so no company, group or opportunity is linked from the
            ' view.
            cActivityTemplate.ActivityContacts = New ActivityContactCollection(ContactList)

            cActivityTemplate.Update()

            ' As in the first overload, the saved activity is found through
            ' GetLastActivityCreated, not through the template's ActivityId.
            cActivity = GetLastActivityCreated(HostFramework)

            If EditActivityExtened(HostApplication, HostFramework, EntityDataMode, cActivity, True, cEntityManagerExtended, cEntityManagerRelation, cEditStyle) Then
                Return cActivity
            Else
                Return Nothing

            End If

        Catch ex As System.Exception
            LogError.Write(ex, "usrViewCalendar:NewActivity:StartTime")

        End Try
        Return Nothing
    End Function

    Public Shared Function NewActivity(HostApplication As Act.UI.ActApplication,
                                       HostFramework As ActFramework,
                                       EntityDataMode As GallanexEnumorators.EntityDataMode,
                                       aActivityType As ActivityType,
                                       cContact As Act.Framework.Contacts.Contact,
                                       sRegarding As String,
                                       cEditStyle As EditStyle,
                                       cEntityManagerExtended As CustomSubEntityManager(Of CustomSubEntityGallanex),
                                       cEntityManagerRelation As CustomSubEntityManager(Of CustomSubEntityGallanex)
                                       ) As Activity
        Try

            If Computer.isMobile Then cEditStyle = EditStyle.Mobile

            Select Case cEditStyle
                Case EditStyle.ACT
                    ' The ACT branch ignores cContact. With no current contact, the dialog opens
                    ' with the regarding text. Otherwise it opens with the current contact and
                    ' without the regarding text.
                    If HostApplication.ApplicationState.CurrentContact Is Nothing Then
                        HostApplication.UIActivityManager.ScheduleNewActivity(aActivityType, sRegarding, "", True)

                    Else
                        HostApplication.UIActivityManager.ScheduleNewActivity(aActivityType, HostFramework.Contacts.GetContactAsContactList(HostApplication.ApplicationState.CurrentContact))

                    End If
                    Return Nothing
                Case EditStyle.Impact

                    'do nothing
                Case Else

            End Select
            Dim cActivity As Activity = Nothing


            Dim cActivityTemplate As ActivityTemplate = Nothing
            cActivityTemplate = HostFramework.Activities.CreateActivity(aActivityType)
            cActivityTemplate.Regarding = sRegarding
            ' Outside the ACT style, the activity gets exactly the one supplied contact, with no
            ' view-based companies or groups.
            cActivityTemplate.ActivityContacts = New ActivityContactCollection(HostFramework.Contacts.GetContactAsContactList(cContact))
            ' As in the first overload, the new activity is saved with its alarm turned off.
            cActivityTemplate.IsAlarmed = False
            cActivityTemplate.Update()
            cActivity = GetLastActivityCreated(HostFramework)
            If EditActivityExtened(HostApplication, HostFramework, EntityDataMode, cActivity, True, cEntityManagerExtended, cEntityManagerRelation, cEditStyle) Then
                Return cActivity
            Else
                Return Nothing
            End If
        Catch ex As System.Exception
            LogError.Write(ex, "usrViewCalendar:NewActivity")
        End Try
        Return Nothing
    End Function

    Public Shared Function NewActivity(HostApplication As Act.UI.ActApplication,
                                       HostFramework As ActFramework,
                                       EntityDataMode As GallanexEnumorators.EntityDataMode,
                                       aActivityType As ActivityType,
                                       sRegarding As String,
                                       cEditStyle As EditStyle,
                                       cEntityManagerExtended As CustomSubEntityManager(Of CustomSubEntityGallanex),
                                       cEntityManagerRelation As CustomSubEntityManager(Of CustomSubEntityGallanex)) As Activity
        Try

            If Computer.isMobile Then cEditStyle = EditStyle.Mobile

            Select Case cEditStyle
                Case EditStyle.ACT
                    ' Same ACT behaviour as the previous overload: the regarding text reaches
                    ' Act's dialog only when there is no current contact.
                    If HostApplication.ApplicationState.CurrentContact Is Nothing Then
                        HostApplication.UIActivityManager.ScheduleNewActivity(aActivityType, sRegarding, "", True)

                    Else
                        HostApplication.UIActivityManager.ScheduleNewActivity(aActivityType, HostFramework.Contacts.GetContactAsContactList(HostApplication.ApplicationState.CurrentContact))

                    End If
                    Return Nothing
                Case EditStyle.Impact

                    'do nothing
                Case Else

            End Select
            Dim cActivity As Activity = Nothing


            Dim cActivityTemplate As ActivityTemplate = Nothing
            cActivityTemplate = HostFramework.Activities.CreateActivity(aActivityType)
            cActivityTemplate.Regarding = sRegarding
            ' Contacts and links come from the current view through the two-argument
            ' SetContactsandAssociations. Without a host application, that call uses the
            ' GetMyRecord contact.
            SetContactsandAssociations(HostApplication, HostFramework, cActivityTemplate)

            cActivityTemplate.Update()
            ' The saved activity is read back by the template's ActivityId, passing the
            ' restriction value CType(1, FirstInstanceRestriction).
            cActivity = GetActivityByGuid(HostFramework, cActivityTemplate.ActivityId, CType(1, FirstInstanceRestriction), True)
            If EditActivityExtened(HostApplication, HostFramework, EntityDataMode, cActivity, True, cEntityManagerExtended, cEntityManagerRelation, cEditStyle) Then
                Return cActivity
            Else
                Return Nothing
            End If
        Catch ex As System.Exception
            LogError.Write(ex, "usrViewCalendar:NewActivity")
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Unlike the other overloads, this one returns a Boolean that reports success instead of the
    ''' activity. It also passes a calendar delegate grantor to the framework.
    ''' </summary>
    Public Shared Function NewActivity(HostApplication As Act.UI.ActApplication,
                                       HostFramework As ActFramework,
                                       EntityDataMode As GallanexEnumorators.EntityDataMode,
                                       aActivityType As ActivityType,
                                       dStartTime As Date,
                                       dEndTime As Date,
                                       cdg As Act.Framework.CalendarDelegates.CalendarDelegateGrantor,
                                       cEditStyle As EditStyle,
                                       cEntityManagerExtended As CustomSubEntityManager(Of CustomSubEntityGallanex),
                                       cEntityManagerRelation As CustomSubEntityManager(Of CustomSubEntityGallanex)) As Boolean
        Try
            If Computer.isMobile Then cEditStyle = EditStyle.Mobile
            Select Case cEditStyle
                Case EditStyle.ACT
                    ' The ACT style reports True as soon as Act's dialog has been asked to
                    ' schedule, whether or not the user then saves.
                    HostApplication.UIActivityManager.ScheduleNewActivity(aActivityType, dStartTime, dEndTime, cdg)
                    Return True
                Case EditStyle.Impact

                    'do nothing
                Case Else

            End Select
            Dim cActivity As Activity = Nothing


            Dim cActivityTemplate As ActivityTemplate = Nothing
            ' The framework creates the template with the time slot and grantor already applied,
            ' so they are not set separately afterwards.
            cActivityTemplate = HostFramework.Activities.CreateActivity(aActivityType, dStartTime, dEndTime, cdg)

            SetContactsandAssociations(HostApplication, HostFramework, cActivityTemplate)

            cActivityTemplate.Update()
            ' The saved activity is located by its start and end times through
            ' GetLastActivityCreatedDate, not by the template's ActivityId.
            cActivity = GetLastActivityCreatedDate(HostFramework, dStartTime, dEndTime)

            ' True means both that the activity was saved and that the editor reported success.
            ' False still leaves the saved activity in place.
            If EditActivityExtened(HostApplication, HostFramework, EntityDataMode, cActivity, True, cEntityManagerExtended, cEntityManagerRelation, cEditStyle) Then
                Return True

            Else
                Return False
            End If
        Catch ex As System.Exception
            LogError.Write(ex, "usrViewCalendar:NewActivity")
        End Try
        ' In a Boolean function, Return Nothing yields False, so a logged exception is reported to
        ' the caller as False.
        Return Nothing
    End Function

#End Region

End Class
