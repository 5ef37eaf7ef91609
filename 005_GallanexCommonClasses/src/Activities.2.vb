' Creates and opens activities in the host CRM in one of two ways. One way hands off to the host's
' own scheduling dialogs. The other builds an activity template, stores it with Update, reads the
' stored activity back with GetActivityByGuid and passes it to EditActivityExtened. The two
' SetContactsandAssociations overloads fill a template's contacts and link it to the company,
' group or opportunity of the current detail view, and most NewActivity overloads call one of them
' before Update. EditActivity opens an existing activity after checking privacy and cleared
' status. Exceptions are caught inside each method, and most of them are written through LogError
' rather than passed to the caller.
Imports Act.Framework
Imports Act.UI
Imports Act.Framework.CustomEntities
Imports System.Windows.Forms
Imports Act.Framework.Opportunities
Imports Act.Framework.Contacts
Imports Act.Framework.Activities
Imports Act.Framework.Companies
Imports Act.Framework.Groups
Imports Gallanex.Common.Classes.CustomEntitiesGallanex
Imports Gallanex.Common.Utilities
Partial Public Class Activities
    ''' <summary>
    ''' Sets the template's contacts from the passed list, then links extra records according to the
    ''' host's current view. With no host application, it falls back to the logged-in user's own
    ''' record (GetMyRecord). In the contact view the company comes only from the first contact: for
    ''' contacts A (company X) and B (company Y), only X is linked. Failures are logged under the
    ''' tag "SetContactsBasedonView", and the caller gets no signal.
    ''' </summary>
    Public Shared Function SetContactsandAssociations(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal cActivityTemplate As Act.Framework.Activities.ActivityTemplate, cContactList As Act.Framework.Contacts.ContactList)
        Try
            ' With no HostApplication there is no view to inspect, so the Else branch makes the
            ' user's own record the only contact.
            If Not HostApplication Is Nothing Then
                ' Assigned before the view check so that every view keeps these contacts, unless
                ' the opportunity case replaces them below.
                cActivityTemplate.ActivityContacts = New Act.Framework.Activities.ActivityContactCollection(cContactList)
                ' View names are matched exactly against interface names. Any other view leaves
                ' only the contacts set above, with no company, group or opportunity.
                Select Case HostApplication.CurrentViewName
                    Case "Act.UI.IContactDetailView"
                        ' The count check keeps Item(0) from being read on an empty list; with no
                        ' contacts, no company is linked.
                        If cContactList.Count > 0 Then
                            ' A Nothing result from the company lookup skips the association
                            ' instead of passing an empty value to SetCompanies.
                            Dim ocompany As Company = Companies.GetCompanyByGuid(HostFramework, cContactList.Item(0).CompanyID)
                            If Not ocompany Is Nothing Then
                                cActivityTemplate.SetCompanies(HostFramework.Companies.GetCompanyAsCompanyList(ocompany))
                            End If
                        End If
                    Case "Act.UI.ICompanyDetailView"
                        ' SetCompanies takes a list, so the single company shown in the view is
                        ' wrapped as a one-item list.
                        cActivityTemplate.SetCompanies(HostFramework.Companies.GetCompanyAsCompanyList(HostApplication.ApplicationState.CurrentCompany))
                    Case "Act.UI.IGroupDetailView"
                        ' Same pattern as the company view: the group on screen becomes a one-item
                        ' group list.
                        cActivityTemplate.SetGroups(HostFramework.Groups.GetGroupAsGroupList(HostApplication.ApplicationState.CurrentGroup))
                    Case "Act.UI.IOpportunityDetailView"
                        ' In an opportunity view with no current opportunity, the template keeps
                        ' the contacts set above and gets no opportunity.
                        Dim ocurrentopportunity As Opportunity = HostApplication.ApplicationState.CurrentOpportunity
                        If Not ocurrentopportunity Is Nothing Then
                            Dim oContactList As ContactList = ocurrentopportunity.GetContacts
                            ' Replaces the passed contacts with the opportunity's own contacts, so
                            ' in this view the caller's list does not end up on the template.
                            cActivityTemplate.ActivityContacts = New Act.Framework.Activities.ActivityContactCollection(oContactList)
                            ' Both calls go through CallByName, so the method names are resolved
                            ' at run time. A changed name or signature fails only when this view
                            ' is active, and the exception lands in the Catch below.
                            Dim oOpportunityList As OpportunityList = CallByName(HostFramework.Opportunities, "GetOpportunityAsOpportunityList", CallType.Method, ocurrentopportunity)
                            CallByName(cActivityTemplate, "SetOpportunities", CallType.Method, oOpportunityList)
                        End If
                End Select
            Else
                ' GetMyRecord supplies the logged-in user's contact, wrapped as a one-item list.
                cActivityTemplate.ActivityContacts = New Act.Framework.Activities.ActivityContactCollection(HostFramework.Contacts.GetContactAsContactList(HostFramework.Contacts.GetMyRecord))
            End If
        Catch ex As Exception
            LogError.Write(ex, "SetContactsBasedonView")
        End Try
    End Function
    ''' <summary>
    ''' Matches the overload above, but the contacts come from the host's current contact rather
    ''' than a passed list. NewActivity overloads that receive no contacts use this one.
    ''' </summary>
    Public Shared Function SetContactsandAssociations(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal cActivityTemplate As Act.Framework.Activities.ActivityTemplate)
        Try
            If Not HostApplication Is Nothing Then
                ' The current contact is set first for every view; only the opportunity case below
                ' replaces it.
                cActivityTemplate.ActivityContacts = New Act.Framework.Activities.ActivityContactCollection(HostFramework.Contacts.GetContactAsContactList(HostApplication.ApplicationState.CurrentContact))
                Select Case HostApplication.CurrentViewName
                    Case "Act.UI.IContactDetailView"
                        ' CompanyID is read straight from CurrentContact. Any exception here, such
                        ' as one from a missing current contact, is caught and logged below, and
                        ' the template keeps the contact already set.
                        Dim ocompany As Company = Companies.GetCompanyByGuid(HostFramework, HostApplication.ApplicationState.CurrentContact.CompanyID)
                        If Not ocompany Is Nothing Then
                            cActivityTemplate.SetCompanies(HostFramework.Companies.GetCompanyAsCompanyList(ocompany))
                        End If
                    Case "Act.UI.ICompanyDetailView"
                        cActivityTemplate.SetCompanies(HostFramework.Companies.GetCompanyAsCompanyList(HostApplication.ApplicationState.CurrentCompany))
                    Case "Act.UI.IGroupDetailView"
                        cActivityTemplate.SetGroups(HostFramework.Groups.GetGroupAsGroupList(HostApplication.ApplicationState.CurrentGroup))
                    Case "Act.UI.IOpportunityDetailView"
                        Dim ocurrentopportunity As Opportunity = HostApplication.ApplicationState.CurrentOpportunity
                        If Not ocurrentopportunity Is Nothing Then
                            Dim oContactList As ContactList = ocurrentopportunity.GetContacts
                            cActivityTemplate.ActivityContacts = New Act.Framework.Activities.ActivityContactCollection(oContactList)
                            ' Same run-time name binding as in the other overload, so signature
                            ' changes show up only when an opportunity view is open.
                            Dim oOpportunityList As OpportunityList = CallByName(HostFramework.Opportunities, "GetOpportunityAsOpportunityList", CallType.Method, ocurrentopportunity)
                            CallByName(cActivityTemplate, "SetOpportunities", CallType.Method, oOpportunityList)
                        End If
                End Select
            Else
                ' Without a host application, the user's own record is the only contact, as in the
                ' other overload.
                cActivityTemplate.ActivityContacts = New Act.Framework.Activities.ActivityContactCollection(HostFramework.Contacts.GetContactAsContactList(HostFramework.Contacts.GetMyRecord))
            End If
        Catch ex As Exception
            LogError.Write(ex, "SetContactsBasedonView")
        End Try
    End Function
    ''' <summary>
    ''' Opens the host's new-activity dialog for the given contacts. When no type is passed it uses
    ''' the standard Call type. Exceptions are caught and discarded, and nothing is written to the
    ''' log.
    ''' </summary>
    Public Shared Function CreateActivity(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal aActivityType As Act.Framework.Activities.ActivityType, cContactList As Act.Framework.Contacts.ContactList)
        Try
            If aActivityType Is Nothing Then
                aActivityType = HostFramework.Activities.GetActivityType(StandardActivityType.CALL)
            End If
            ' The host dialog creates and stores the activity itself, so nothing is returned from
            ' here.
            HostApplication.UIActivityManager.ScheduleNewActivity(aActivityType, cContactList)
        Catch ex As Exception

        End Try
    End Function
    ''' <summary>
    ''' Creates an activity of the given type for the current view. In ACT style the host dialog
    ''' does the work and Nothing is returned. In the extended style a template is stored, reloaded
    ''' and opened, and the activity is returned only if the editor reports success. An EditStyle
    ''' value matching neither case falls through to the final Return Nothing.
    ''' </summary>
    Public Shared Function NewActivity(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, EntityDataMode As GallanexEnumorators.EntityDataMode, ByVal aActivityType As Act.Framework.Activities.ActivityType, ByVal cEditStyle As EditStyle, cEntityManagerExtended As CustomSubEntityManager(Of CustomSubEntityGallanex), cEntityManagerRelation As CustomSubEntityManager(Of CustomSubEntityGallanex)) As Act.Framework.Activities.Activity
        Try
            Select Case cEditStyle
                Case EditStyle.ACT
                    HostApplication.UIActivityManager.ScheduleNewActivity(aActivityType)
                    Return Nothing
                Case EditStyle.Gallanex
                    Dim nActivity As Activity = Nothing
                    Dim cActivityTemplate As ActivityTemplate = Nothing
                    cActivityTemplate = HostFramework.Activities.CreateActivity(aActivityType)
                    ' The alarm is switched off before storing, so the new record has no alarm
                    ' unless the editor turns it on.
                    cActivityTemplate.IsAlarmed = False
                    ' Contacts, company, group or opportunity come from whatever the host is
                    ' currently showing.
                    SetContactsandAssociations(HostApplication, HostFramework, cActivityTemplate)
                    ' Update stores the template; only after this does ActivityId name a record
                    ' that GetActivityByGuid can fetch.
                    cActivityTemplate.Update()
                    ' Fetching by id turns the stored template into an Activity object, which is
                    ' the type EditActivityExtened takes.
                    nActivity = GetActivityByGuid(HostFramework, cActivityTemplate.ActivityId, FirstInstanceRestriction.FirstInstance, True)
                    ' True here is the same argument that EditActivity passes as False for
                    ' existing activities. A False result from the editor gives the caller Nothing
                    ' instead of the activity.
                    If EditActivityExtened(HostApplication, HostFramework, EntityDataMode, nActivity, True, cEntityManagerExtended, cEntityManagerRelation) Then
                        Return nActivity
                    Else
                        Return Nothing
                    End If
            End Select
        Catch ex As Exception
            LogError.Write(ex, "usrViewCalendar:NewActivity")
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Here the template is stored and read back as an Activity before the extended editor opens.
    ''' </summary>
    Public Shared Function NewActivity(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, EntityDataMode As GallanexEnumorators.EntityDataMode, ByVal aActivityType As Act.Framework.Activities.ActivityType, ByVal cEditStyle As EditStyle, cEntityManagerExtended As CustomSubEntityManager(Of CustomSubEntityGallanex), cEntityManagerRelation As CustomSubEntityManager(Of CustomSubEntityGallanex), cContactList As Act.Framework.Contacts.ContactList) As Act.Framework.Activities.Activity
        ' Follows the same flow as the overload without a list, except that both the host dialog
        ' and the template get the caller's contacts.
        Try
            Select Case cEditStyle
                Case EditStyle.ACT
                    HostApplication.UIActivityManager.ScheduleNewActivity(aActivityType, cContactList)
                    Return Nothing
                Case EditStyle.Gallanex
                    Dim nActivity As Activity = Nothing
                    Dim cActivityTemplate As ActivityTemplate = Nothing
                    Dim lSuccess As Boolean
                    cActivityTemplate = HostFramework.Activities.CreateActivity(aActivityType)
                    ' SetContactsandAssociations sets the same contacts again on the next line. In
                    ' an opportunity view, that call replaces them with the opportunity's
                    ' contacts.
                    cActivityTemplate.ActivityContacts = New ActivityContactCollection(cContactList)
                    SetContactsandAssociations(HostApplication, HostFramework, cActivityTemplate, cContactList)
                    lSuccess = True
                    ' Stored only after the associations are set, so the reloaded activity already
                    ' carries them.
                    cActivityTemplate.Update()
                    nActivity = GetActivityByGuid(HostFramework, cActivityTemplate.ActivityId, FirstInstanceRestriction.FirstInstance, True)
                    If EditActivityExtened(HostApplication, HostFramework, EntityDataMode, nActivity, True, cEntityManagerExtended, cEntityManagerRelation) Then
                        Return nActivity
                    Else
                        Return Nothing
                    End If
            End Select
        Catch ex As Exception
            LogError.Write(ex, "usrViewCalendar:NewActivity")
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Creates an activity for a chosen time range and contact list. The template path sets the
    ''' times and contacts itself and never looks at the current view, so no company, group or
    ''' opportunity is linked. Its log tag ends in ":StartTime", which tells this overload apart
    ''' from the others.
    ''' </summary>
    Public Shared Function NewActivity(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, EntityDataMode As GallanexEnumorators.EntityDataMode, ByVal aActivityType As Act.Framework.Activities.ActivityType, ByVal startTime As DateTime, ByVal endTime As DateTime, ByVal ContactList As Act.Framework.Contacts.ContactList, ByVal cEditStyle As EditStyle, cEntityManagerExtended As CustomSubEntityManager(Of CustomSubEntityGallanex), cEntityManagerRelation As CustomSubEntityManager(Of CustomSubEntityGallanex)) As Act.Framework.Activities.Activity
        Try
            Select Case cEditStyle
                Case EditStyle.ACT
                    ' The host dialog gets the times and contacts directly and creates the record
                    ' itself.
                    HostApplication.UIActivityManager.ScheduleNewActivity(aActivityType, startTime, endTime, ContactList)
                    Return Nothing
                Case EditStyle.Gallanex
                    Dim nActivity As Activity = Nothing
                    Dim cActivityTemplate As ActivityTemplate = Nothing
                    cActivityTemplate = HostFramework.Activities.CreateActivity(aActivityType)
                    ' CreateActivity gets only the type here, so the times are set on the template
                    ' afterwards and must come before Update to be stored.
                    cActivityTemplate.StartTime = startTime
                    cActivityTemplate.EndTime = endTime
                    cActivityTemplate.ActivityContacts = New ActivityContactCollection(ContactList)
                    cActivityTemplate.Update()
                    nActivity = GetActivityByGuid(HostFramework, cActivityTemplate.ActivityId, FirstInstanceRestriction.FirstInstance, True)
                    If EditActivityExtened(HostApplication, HostFramework, EntityDataMode, nActivity, True, cEntityManagerExtended, cEntityManagerRelation) Then
                        Return nActivity
                    Else
                        Return Nothing
                    End If
            End Select
        Catch ex As Exception
            LogError.Write(ex, "usrViewCalendar:NewActivity:StartTime")
        End Try
        Return Nothing

    End Function
    ''' <summary>
    ''' Creates an activity for one contact with a regarding text. In ACT style the passed cContact
    ''' is not used. With no current contact, the host dialog gets the regarding text. Otherwise it
    ''' gets the current contact, and the regarding text is not passed. The extended style uses
    ''' cContact and sRegarding as given.
    ''' </summary>
    Public Shared Function NewActivity(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, EntityDataMode As GallanexEnumorators.EntityDataMode, ByVal aActivityType As Act.Framework.Activities.ActivityType, ByVal cContact As Act.Framework.Contacts.Contact, ByVal sRegarding As String, ByVal cEditStyle As EditStyle, cEntityManagerExtended As CustomSubEntityManager(Of CustomSubEntityGallanex), cEntityManagerRelation As CustomSubEntityManager(Of CustomSubEntityGallanex)) As Act.Framework.Activities.Activity
        Try
            Select Case cEditStyle
                Case EditStyle.ACT
                    If HostApplication.ApplicationState.CurrentContact Is Nothing Then
                        ' The regarding text and the remaining arguments go straight to the host
                        ' API, which opens its dialog without contacts.
                        HostApplication.UIActivityManager.ScheduleNewActivity(aActivityType, sRegarding, "", True)
                    Else
                        HostApplication.UIActivityManager.ScheduleNewActivity(aActivityType, HostFramework.Contacts.GetContactAsContactList(HostApplication.ApplicationState.CurrentContact))
                    End If
                    Return Nothing
                Case EditStyle.Gallanex
                    Dim nActivity As Activity = Nothing
                    Dim cActivityTemplate As ActivityTemplate = Nothing
                    cActivityTemplate = HostFramework.Activities.CreateActivity(aActivityType)
                    cActivityTemplate.Regarding = sRegarding
                    ' Only cContact is linked. This path does not consult the view, so no company,
                    ' group or opportunity is set.
                    cActivityTemplate.ActivityContacts = New Act.Framework.Activities.ActivityContactCollection(HostFramework.Contacts.GetContactAsContactList(cContact))
                    ' The alarm is off, as in the other template paths that set it, so the editor
                    ' starts from an unalarmed record.
                    cActivityTemplate.IsAlarmed = False
                    cActivityTemplate.Update()
                    nActivity = GetActivityByGuid(HostFramework, cActivityTemplate.ActivityId, FirstInstanceRestriction.FirstInstance, True)
                    If EditActivityExtened(HostApplication, HostFramework, EntityDataMode, nActivity, True, cEntityManagerExtended, cEntityManagerRelation) Then
                        Return nActivity
                    Else
                        Return Nothing
                    End If
            End Select
        Catch ex As Exception
            LogError.Write(ex, "usrViewCalendar:NewActivity")
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Same ACT-style branching as the single-contact overload. The template path, however, takes
    ''' its contacts and associations from the current view instead of from a passed contact.
    ''' </summary>
    Public Shared Function NewActivity(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, EntityDataMode As GallanexEnumorators.EntityDataMode, ByVal aActivityType As Act.Framework.Activities.ActivityType, ByVal sRegarding As String, ByVal cEditStyle As EditStyle, cEntityManagerExtended As CustomSubEntityManager(Of CustomSubEntityGallanex), cEntityManagerRelation As CustomSubEntityManager(Of CustomSubEntityGallanex)) As Act.Framework.Activities.Activity
        Try
            Select Case cEditStyle
                Case EditStyle.ACT
                    If HostApplication.ApplicationState.CurrentContact Is Nothing Then
                        HostApplication.UIActivityManager.ScheduleNewActivity(aActivityType, sRegarding, "", True)
                    Else
                        HostApplication.UIActivityManager.ScheduleNewActivity(aActivityType, HostFramework.Contacts.GetContactAsContactList(HostApplication.ApplicationState.CurrentContact))
                    End If
                    Return Nothing
                Case EditStyle.Gallanex
                    Dim nActivity As Activity = Nothing
                    Dim cActivityTemplate As ActivityTemplate = Nothing
                    cActivityTemplate = HostFramework.Activities.CreateActivity(aActivityType)
                    ' SetContactsandAssociations does not touch Regarding, so the text set here
                    ' survives the next call.
                    cActivityTemplate.Regarding = sRegarding
                    SetContactsandAssociations(HostApplication, HostFramework, cActivityTemplate)
                    cActivityTemplate.Update()
                    nActivity = GetActivityByGuid(HostFramework, cActivityTemplate.ActivityId, FirstInstanceRestriction.FirstInstance, True)
                    If EditActivityExtened(HostApplication, HostFramework, EntityDataMode, nActivity, True, cEntityManagerExtended, cEntityManagerRelation) Then
                        Return nActivity
                    Else
                        Return Nothing
                    End If
            End Select
        Catch ex As Exception
            LogError.Write(ex, "usrViewCalendar:NewActivity")
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Schedules on a delegate grantor's calendar and returns a Boolean instead of the activity. In
    ''' ACT style, True is returned as soon as the host dialog has been shown, whatever the user
    ''' does in it.
    ''' </summary>
    Public Shared Function NewActivity(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, EntityDataMode As GallanexEnumorators.EntityDataMode, ByVal aActivityType As Act.Framework.Activities.ActivityType, ByVal dStartTime As Date, ByVal dEndTime As Date, ByVal cdg As Act.Framework.CalendarDelegates.CalendarDelegateGrantor, ByVal cEditStyle As EditStyle, cEntityManagerExtended As CustomSubEntityManager(Of CustomSubEntityGallanex), cEntityManagerRelation As CustomSubEntityManager(Of CustomSubEntityGallanex)) As Boolean
        Try
            Select Case cEditStyle
                Case EditStyle.ACT
                    HostApplication.UIActivityManager.ScheduleNewActivity(aActivityType, dStartTime, dEndTime, cdg)
                    Return True
                Case EditStyle.Gallanex
                    Dim nActivity As Activity = Nothing
                    Dim cActivityTemplate As ActivityTemplate = Nothing
                    ' The times and the delegate grantor go into CreateActivity itself rather than
                    ' being set on the template afterwards.
                    cActivityTemplate = HostFramework.Activities.CreateActivity(aActivityType, dStartTime, dEndTime, cdg)
                    SetContactsandAssociations(HostApplication, HostFramework, cActivityTemplate)
                    cActivityTemplate.Update()
                    nActivity = GetActivityByGuid(HostFramework, cActivityTemplate.ActivityId, FirstInstanceRestriction.FirstInstance, True)
                    ' The result is reduced to True or False; the created activity is not handed
                    ' back.
                    If EditActivityExtened(HostApplication, HostFramework, EntityDataMode, nActivity, True, cEntityManagerExtended, cEntityManagerRelation) Then
                        Return True
                    Else
                        Return False
                    End If
            End Select
        Catch ex As Exception
            LogError.Write(ex, "usrViewCalendar:NewActivity")
        End Try
        Return False
    End Function
    ''' <summary>
    ''' A fully specified overload. It builds and stores the activity before looking at the edit
    ''' style, so both styles open the same stored record. In ACT style, EditActivity's result is
    ''' ignored and True is returned.
    ''' </summary>
    Public Shared Function NewActivity(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, EntityDataMode As GallanexEnumorators.EntityDataMode, ByVal ActivityType As Act.Framework.Activities.ActivityType, ByVal StartTime As DateTime, ByVal EndTime As DateTime, ByVal ScheduledFor As Act.Framework.CalendarDelegates.CalendarDelegateGrantor, ByVal Regarding As String, ByVal Location As String, ByVal Priority As String, ByVal BannerColor As System.Drawing.Color, ByVal Alarmed As Boolean, ByVal AlarmLeadMinutes As Integer, ByVal cEditStyle As EditStyle, cEntityManagerExtended As CustomSubEntityManager(Of CustomSubEntityGallanex), cEntityManagerRelation As CustomSubEntityManager(Of CustomSubEntityGallanex)) As Boolean
        Try
            Dim nActivity As Activity = Nothing
            Dim cActivityTemplate As ActivityTemplate = Nothing
            cActivityTemplate = HostFramework.Activities.CreateActivity(ActivityType, StartTime, EndTime, ScheduledFor)
            ' Associations are set before the field assignments below. SetContactsandAssociations
            ' only touches contacts, companies, groups and opportunities, so those fields are not
            ' overwritten.
            SetContactsandAssociations(HostApplication, HostFramework, cActivityTemplate)
            cActivityTemplate.Regarding = Regarding
            cActivityTemplate.Location = Location

            ' Priorities are matched by name, ignoring case, and the first match wins: "high"
            ' matches a priority named "High". If no name matches, the template's own priority
            ' stays. A Nothing Priority makes ToUpper throw, so the method logs the error and
            ' returns False.
            Dim APriority() As Act.Framework.Activities.ActivityPriority = HostFramework.Activities.GetActivityPriorities(True)
            ' dr is typed Object, so .name is resolved by late binding at run time.
            For Each dr As Object In APriority
                If CStr(dr.name.ToString.ToUpper) = Priority.ToUpper Then
                    cActivityTemplate.Priority = dr
                    Exit For
                End If
            Next

            ' Nothing for a Color is the empty color, so an empty BannerColor leaves the
            ' template's banner color unchanged.
            If Not BannerColor = Nothing Then cActivityTemplate.BannerColor = BannerColor
            cActivityTemplate.IsAlarmed = Alarmed
            ' LeadMinutes is stored even when Alarmed is False.
            cActivityTemplate.LeadMinutes = AlarmLeadMinutes
            cActivityTemplate.Update()
            nActivity = GetActivityByGuid(HostFramework, cActivityTemplate.ActivityId, FirstInstanceRestriction.FirstInstance, True)
            Select Case cEditStyle
                Case EditStyle.ACT
                    ' lShowDetails False opens the host editor without its details option. The
                    ' editor's result is not checked.
                    EditActivity(HostApplication, HostFramework, EntityDataMode, nActivity, False, EditStyle.ACT, cEntityManagerExtended, cEntityManagerRelation)
                    Return True
                Case EditStyle.Gallanex
                    If EditActivityExtened(HostApplication, HostFramework, EntityDataMode, nActivity, True, cEntityManagerExtended, cEntityManagerRelation) Then
                        Return True
                    Else
                        Return False
                    End If
            End Select
        Catch ex As Exception
            LogError.Write(ex, "usrViewCalendar:NewActivity")
        End Try
        Return False
    End Function
    ''' <summary>
    ''' Same as the delegate overload above, except that the contacts are passed in and no delegate
    ''' grantor is given. All other fields, the priority matching and the edit-style handling are
    ''' unchanged.
    ''' </summary>
    Public Shared Function NewActivity(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, EntityDataMode As GallanexEnumorators.EntityDataMode, ByVal ActivityType As Act.Framework.Activities.ActivityType, ByVal StartTime As DateTime, ByVal EndTime As DateTime, ByVal contactlist As Act.Framework.Contacts.ContactList, ByVal Regarding As String, ByVal Location As String, ByVal Priority As String, ByVal BannerColor As System.Drawing.Color, ByVal Alarmed As Boolean, ByVal AlarmLeadMinutes As Integer, ByVal cEditStyle As EditStyle, cEntityManagerExtended As CustomSubEntityManager(Of CustomSubEntityGallanex), cEntityManagerRelation As CustomSubEntityManager(Of CustomSubEntityGallanex)) As Boolean
        Try
            Dim nActivity As Activity = Nothing
            Dim cActivityTemplate As ActivityTemplate = Nothing
            ' Without a grantor, CreateActivity gets only the type and the times.
            cActivityTemplate = HostFramework.Activities.CreateActivity(ActivityType, StartTime, EndTime)
            ' The current view's company, group or opportunity is linked first. The next line then
            ' replaces the contacts with the passed list, so in an opportunity view the
            ' opportunity stays linked but its contacts are not used.
            SetContactsandAssociations(HostApplication, HostFramework, cActivityTemplate)
            cActivityTemplate.ActivityContacts = New ActivityContactCollection(contactlist)
            cActivityTemplate.Regarding = Regarding
            cActivityTemplate.Location = Location

            Dim APriority() As Act.Framework.Activities.ActivityPriority = HostFramework.Activities.GetActivityPriorities(True)
            For Each dr As Object In APriority
                ' Same case-insensitive, first-match priority lookup as above; an unmatched name
                ' keeps the default priority.
                If CStr(dr.name.ToString.ToUpper) = Priority.ToUpper Then
                    cActivityTemplate.Priority = dr
                    Exit For
                End If
            Next

            ' An empty color keeps the template's banner color.
            If Not BannerColor = Nothing Then cActivityTemplate.BannerColor = BannerColor
            cActivityTemplate.IsAlarmed = Alarmed
            cActivityTemplate.LeadMinutes = AlarmLeadMinutes
            cActivityTemplate.Update()
            nActivity = GetActivityByGuid(HostFramework, cActivityTemplate.ActivityId, FirstInstanceRestriction.FirstInstance, True)
            Select Case cEditStyle
                Case EditStyle.ACT
                    ' As in the delegate overload, ACT style returns True without checking
                    ' EditActivity's result.
                    EditActivity(HostApplication, HostFramework, EntityDataMode, nActivity, False, EditStyle.ACT, cEntityManagerExtended, cEntityManagerRelation)
                    Return True
                Case EditStyle.Gallanex
                    If EditActivityExtened(HostApplication, HostFramework, EntityDataMode, nActivity, True, cEntityManagerExtended, cEntityManagerRelation) Then
                        Return True
                    Else
                        Return False
                    End If
            End Select
        Catch ex As Exception
            LogError.Write(ex, "usrViewCalendar:NewActivity")
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Opens an existing activity for editing. A Nothing activity leads to a prompt offering to
    ''' show a contact. A private activity the user did not organize is refused with a message. A
    ''' cleared activity is editable only after the user confirms the host's unclear prompt. True is
    ''' returned only when the chosen editor reports success.
    ''' </summary>
    Public Shared Function EditActivity(ByRef HostApplication As ActApplication, ByVal HostFramework As ActFramework, EntityDataMode As GallanexEnumorators.EntityDataMode, ByVal Activity As Act.Framework.Activities.Activity, ByVal lShowDetails As Boolean, ByVal EditStyle As EditStyle, cEntityManagerExtended As CustomSubEntityManager(Of CustomSubEntityGallanex), cEntityManagerRelation As CustomSubEntityManager(Of CustomSubEntityGallanex)) As Boolean
        Try
            If Activity Is Nothing Then
                Try
                    Dim sDateMessage As String = "Can not edit a date event from the calendar."
                    Try
                        sDateMessage = "Can not edit from the calendar."
                    Catch
                    End Try
                    ' A No answer ends the method with False; a Yes calls ShowContact.
                    If MessageBox.Show(sDateMessage & vbCr & "Go to the contact and edit this date?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                        Dim cContact As Contact = Nothing
                        ACTAPPFunctions.ShowContact(HostApplication, cContact)
                    End If
                Catch ex As Exception
                    LogError.Write(ex, "usrViewCalendar:EditActivity1a")
                End Try
            Else
                Try
                    ' And is not short-circuit, so both properties are always read before the
                    ' check.
                    If Activity.IsPrivate And Not Activity.IsLoggedUserOrganizer Then
                        MessageBox.Show("This activity is private.", "Impact - Calendar", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        Dim lEdit As Boolean = False
                        ' UnClearActivity shows the host's own prompt, and only a Yes answer sets
                        ' lEdit.
                        If Activity.IsCleared Then
                            If HostApplication.UIActivityManager.UnClearActivity(Activity) = DialogResult.Yes Then
                                lEdit = True
                            End If
                        Else
                            If Activity.IsLoggedUserOrganizer Then
                                lEdit = True
                            Else
                                lEdit = True
                            End If
                        End If
                        Select Case EditStyle
                            Case EditStyle.ACT
                                ' If lEdit is False, no editor opens and execution falls through
                                ' to Return False.
                                If lEdit Then
                                    ' Only an OK result from the host editor counts as success;
                                    ' any other dialog result returns False.
                                    If HostApplication.UIActivityManager.EditActivity(Activity, lShowDetails) = DialogResult.OK Then
                                        Return True
                                    Else
                                        Return False
                                    End If
                                End If
                            Case EditStyle.Gallanex
                                ' False is passed where the NewActivity overloads pass True after
                                ' storing a new activity.
                                Return EditActivityExtened(HostApplication, HostFramework, EntityDataMode, Activity, False, cEntityManagerExtended, cEntityManagerRelation)

                        End Select

                    End If
                Catch ex As Exception
                    LogError.Write(ex, "usrViewCalendar:EditActivity1b")
                End Try
            End If
        Catch ex As Exception
            LogError.Write(ex, "usrViewCalendar:EditActivity1")
        End Try
        ' Every path without an earlier return ends here: a Nothing activity, a private refusal, a
        ' declined ACT edit or a caught exception.
        Return False
    End Function
End Class
