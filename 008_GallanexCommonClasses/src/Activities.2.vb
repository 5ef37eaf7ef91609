' Shared helpers that create, edit and delete Act activities. Most of them offer two paths, chosen
' by EditStyle. The ACT path hands the work to the host application's UIActivityManager. The
' Gallanex path builds an ActivityTemplate through the framework, saves it with Update, reloads
' the stored activity by its id through GetActivityByGuid, and opens it in EditActivityExtened.
' The edit entry points accept an Activity, a Janus schedule appointment or a grid DataRowView;
' they turn date events into an offer to open the contact, and they ask the user to un-clear a
' cleared activity before editing it. Creation and edit failures are logged through
' Utilities.LogError and give Nothing or False, while the two delete methods rethrow to their
' caller.
Option Explicit On
Option Strict Off

Imports Act.Framework.ActivityAccessors
Imports Act.Framework.Contacts
Imports Act.Framework.CalendarDelegates
Imports Act.UI
Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.Framework.CustomEntities
Imports Act.UI.Scheduling
Imports Act.Framework.Events
Imports Act.Framework.Delegates
Imports Act.Framework.Utilities
Imports Janus.Windows.UI.CommandBars
Imports DevExpress.XtraEditors
Imports System.Linq
Imports System.Windows.Forms
Imports System.Web
Imports System.Text.RegularExpressions

Partial Public Class Activities


    ''' <summary>
    ''' Creates an activity for the given contact list. Gallanex style returns the saved activity
    ''' after its editor accepts and Nothing otherwise. ACT style always returns Nothing.
    ''' </summary>
    Public Shared Function NewActivity(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal EntityDataMode As Utilities.GallanexEnumorators.EntityDataMode, ByVal aActivityType As ActivityType, ByVal cEditStyle As EditStyle, ByVal cEntityManagerExtended As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal cEntityManagerRelation As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal ContactList As Act.Framework.Contacts.ContactList) As Act.Framework.Activities.Activity
        ' Only the ACT and Gallanex values are handled here; any other EditStyle leaves the Select
        ' without a Return, so the function yields the default Nothing.
        Select Case cEditStyle
            Case EditStyle.ACT

                Try
                    ' ScheduleNewActivity gives no activity back, so the ACT path cannot return
                    ' the new activity and always ends with Nothing, whether or not the call
                    ' succeeded.
                    HostApplication.UIActivityManager.ScheduleNewActivity(aActivityType, ContactList)
                Catch ex As Exception
                    Utilities.LogError.Write(ex, "usrViewCalendar:NewActivity")
                End Try
                Return Nothing


            Case EditStyle.Gallanex
                Dim gallanexActivity As Act.Framework.Activities.Activity = Nothing

                Try

                    'Construct new activity from template
                    Dim template As Act.Framework.Activities.ActivityTemplate = Nothing
                    ' CreateActivity returns a template that is not yet stored, so it gets no id
                    ' until Update runs below.
                    template = HostFramework.Activities.CreateActivity(aActivityType)
                    SetContactsandAssociations(HostApplication, HostFramework, template)
                    ' Set after SetContactsandAssociations, which replaces the template's contacts.
                    template.ActivityContacts = New Act.Framework.Activities.ActivityContactCollection(ContactList)

                    ' Update must run before GetActivityByGuid, because the editor works on the
                    ' stored activity looked up by template.ActivityId, not on the template
                    ' itself.
                    template.Update()

                    'Get activity from template
                    gallanexActivity = GetActivityByGuid(HostFramework, template.ActivityId, Framework.Activities.FirstInstanceRestriction.OrganizersNextOccurrence, True)

                    'Edit the activity
                    If EditActivityExtened(HostApplication, HostFramework, EntityDataMode, gallanexActivity, True, cEntityManagerExtended, cEntityManagerRelation) Then
                        ' The activity is returned only when EditActivityExtened reports
                        ' acceptance; a refusal or any exception falls through to Nothing.
                        Return gallanexActivity
                    End If
                Catch ex As Exception
                    Utilities.LogError.Write(ex, "usrViewCalendar:NewActivity")
                End Try
                Return Nothing

        End Select
    End Function

    ''' <summary>
    ''' Same two paths as the contact-list overload, but with the start and end times supplied by
    ''' the caller. On the Gallanex path the template's contacts come only from ContactList, because
    ''' SetContactsandAssociations is not called.
    ''' </summary>
    Public Shared Function NewActivity(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal EntityDataMode As Utilities.GallanexEnumorators.EntityDataMode, ByVal aActivityType As ActivityType, ByVal startTime As DateTime, ByVal endTime As DateTime, ByVal ContactList As Act.Framework.Contacts.ContactList, ByVal cEditStyle As EditStyle, ByVal cEntityManagerExtended As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal cEntityManagerRelation As CustomSubEntityManager(Of CustomSubEntityGallanex)) As Act.Framework.Activities.Activity

        Select Case cEditStyle
            Case EditStyle.ACT

                Try
                    HostApplication.UIActivityManager.ScheduleNewActivity(aActivityType, startTime, endTime, ContactList)
                Catch ex As Exception
                    Utilities.LogError.Write(ex, "usrViewCalendar:NewActivity:StartTime")
                End Try
                Return Nothing


            Case EditStyle.Gallanex
                Dim gallanexActivity As Act.Framework.Activities.Activity = Nothing

                Try

                    'Construct new activity from template
                    Dim template As Act.Framework.Activities.ActivityTemplate = Nothing
                    template = HostFramework.Activities.CreateActivity(aActivityType)
                    ' The times are set on the template before Update, so the stored activity
                    ' already carries them when the editor reloads it by id.
                    template.StartTime = startTime
                    template.EndTime = endTime
                    template.ActivityContacts = New Act.Framework.Activities.ActivityContactCollection(ContactList)
                    template.Update()

                    'Get activity from template
                    gallanexActivity = GetActivityByGuid(HostFramework, template.ActivityId, Framework.Activities.FirstInstanceRestriction.OrganizersNextOccurrence, True)

                    'Edit the activity
                    If EditActivityExtened(HostApplication, HostFramework, EntityDataMode, gallanexActivity, True, cEntityManagerExtended, cEntityManagerRelation) Then

                        ' Returns the saved activity only after the extended editor accepts;
                        ' otherwise control reaches the Nothing below, including after a logged
                        ' exception.
                        Return gallanexActivity
                    End If
                Catch ex As Exception
                    Utilities.LogError.Write(ex, "usrViewCalendar:NewActivity:StartTime")
                End Try
                Return Nothing

        End Select
    End Function

    ''' <summary>
    ''' Gallanex style links only cContact. ACT style uses the application's current contact
    ''' instead.
    ''' </summary>
    Public Shared Function NewActivity(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal EntityDataMode As Utilities.GallanexEnumorators.EntityDataMode, ByVal aActivityType As ActivityType, ByVal cContact As Act.Framework.Contacts.Contact, ByVal sRegarding As String, ByVal cEditStyle As EditStyle, ByVal cEntityManagerExtended As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal cEntityManagerRelation As CustomSubEntityManager(Of CustomSubEntityGallanex)) As Act.Framework.Activities.Activity
        ' On the ACT path cContact is not used: the schedule call is seeded from the application's
        ' current contact, or with sRegarding alone when there is no current contact.
        Select Case cEditStyle
            Case EditStyle.ACT

                Try
                    ' With no current contact there is nothing to turn into a contact list, so the
                    ' overload that takes the regarding text is used instead.
                    If HostApplication.ApplicationState.CurrentContact Is Nothing Then
                        HostApplication.UIActivityManager.ScheduleNewActivity(aActivityType, sRegarding, "", True)
                    Else
                        HostApplication.UIActivityManager.ScheduleNewActivity(aActivityType, HostFramework.Contacts.GetContactAsContactList(HostApplication.ApplicationState.CurrentContact))
                    End If
                Catch ex As Exception
                    Utilities.LogError.Write(ex, "usrViewCalendar:NewActivity")
                End Try
                Return Nothing


            Case EditStyle.Gallanex
                Dim gallanexActivity As Act.Framework.Activities.Activity = Nothing

                Try

                    'Construct new activity from template
                    Dim template As Act.Framework.Activities.ActivityTemplate = Nothing
                    template = HostFramework.Activities.CreateActivity(aActivityType)
                    template.Regarding = sRegarding
                    ' GetContactAsContactList wraps the single cContact so it can feed the
                    ' ActivityContactCollection constructor, which takes a ContactList.
                    template.ActivityContacts = New Act.Framework.Activities.ActivityContactCollection(HostFramework.Contacts.GetContactAsContactList(cContact))
                    template.Update()

                    'Get activity from template
                    gallanexActivity = GetActivityByGuid(HostFramework, template.ActivityId, Framework.Activities.FirstInstanceRestriction.OrganizersNextOccurrence, True)

                    'Edit the activity
                    If EditActivityExtened(HostApplication, HostFramework, EntityDataMode, gallanexActivity, True, cEntityManagerExtended, cEntityManagerRelation) Then
                        Return gallanexActivity
                    End If
                Catch ex As Exception
                    Utilities.LogError.Write(ex, "usrViewCalendar:NewActivity")
                End Try
                Return Nothing

        End Select
    End Function

    ''' <summary>
    ''' Like the single-contact overload, but on the Gallanex path the contacts and associations
    ''' come from SetContactsandAssociations rather than from an argument.
    ''' </summary>
    Public Shared Function NewActivity(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal EntityDataMode As Utilities.GallanexEnumorators.EntityDataMode, ByVal aActivityType As ActivityType, ByVal sRegarding As String, ByVal cEditStyle As EditStyle, ByVal cEntityManagerExtended As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal cEntityManagerRelation As CustomSubEntityManager(Of CustomSubEntityGallanex)) As Act.Framework.Activities.Activity
        Select Case cEditStyle
            Case EditStyle.ACT

                Try
                    If HostApplication.ApplicationState.CurrentContact Is Nothing Then
                        HostApplication.UIActivityManager.ScheduleNewActivity(aActivityType, sRegarding, "", True)
                    Else
                        HostApplication.UIActivityManager.ScheduleNewActivity(aActivityType, HostFramework.Contacts.GetContactAsContactList(HostApplication.ApplicationState.CurrentContact))
                    End If
                Catch ex As Exception
                    Utilities.LogError.Write(ex, "usrViewCalendar:NewActivity")
                End Try
                Return Nothing


            Case EditStyle.Gallanex
                Dim gallanexActivity As Act.Framework.Activities.Activity = Nothing

                Try

                    'Construct new activity from template
                    Dim template As Act.Framework.Activities.ActivityTemplate = Nothing
                    template = HostFramework.Activities.CreateActivity(aActivityType)
                    template.Regarding = sRegarding

                    ' Regarding is set first, and SetContactsandAssociations then fills in the
                    ' contacts; the template is saved only after both steps.
                    SetContactsandAssociations(HostApplication, HostFramework, template)

                    template.Update()

                    'Get activity from template
                    gallanexActivity = GetActivityByGuid(HostFramework, template.ActivityId, Framework.Activities.FirstInstanceRestriction.OrganizersNextOccurrence, True)

                    'Edit the activity
                    If EditActivityExtened(HostApplication, HostFramework, EntityDataMode, gallanexActivity, True, cEntityManagerExtended, cEntityManagerRelation) Then
                        Return gallanexActivity
                    End If
                Catch ex As Exception
                    Utilities.LogError.Write(ex, "usrViewCalendar:NewActivity")
                End Try
                Return Nothing

        End Select
    End Function

    ''' <summary>
    ''' Returns Boolean rather than an activity. On the ACT path True means only that
    ''' ScheduleNewActivity did not throw. On the Gallanex path True means the extended editor
    ''' accepted the new activity.
    ''' </summary>
    Public Shared Function NewActivity(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal EntityDataMode As Utilities.GallanexEnumorators.EntityDataMode, ByVal aActivityType As ActivityType, ByVal dStartTime As DateTime, ByVal dEndTime As DateTime, ByVal cdg As CalendarDelegateGrantor, ByVal cEditStyle As EditStyle, ByVal cEntityManagerExtended As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal cEntityManagerRelation As CustomSubEntityManager(Of CustomSubEntityGallanex)) As Boolean
        Select Case cEditStyle
            Case EditStyle.ACT

                Try
                    'Create Activity Using UI Manager
                    'UIActivityManager is a collection of user interface methods related to activities,
                    'including method to create new activities, edit existing activities, and more.
                    HostApplication.UIActivityManager.ScheduleNewActivity(aActivityType, dStartTime,
                                                                          dEndTime, cdg)
                    ' Reached only when ScheduleNewActivity returns normally; an exception skips
                    ' it, is logged, and the method returns False below.
                    Return True

                Catch ex As Exception
                    Utilities.LogError.Write(ex, "usrViewCalendar:NewActivity")
                End Try
                Return False


            Case EditStyle.Gallanex
                Dim gallanexActivity As Act.Framework.Activities.Activity = Nothing

                Try

                    'Construct new activity from template
                    Dim template As Act.Framework.Activities.ActivityTemplate = Nothing
                    ' This CreateActivity overload seeds the times and the calendar delegate
                    ' grantor, so the template is scheduled for that grantor before contacts are
                    ' added.
                    template = HostFramework.Activities.CreateActivity(aActivityType, dStartTime,
                                                                       dEndTime, cdg)

                    SetContactsandAssociations(HostApplication, HostFramework, template)

                    template.Update()

                    'Get activity from template
                    gallanexActivity = GetActivityByGuid(HostFramework, template.ActivityId, Framework.Activities.FirstInstanceRestriction.OrganizersNextOccurrence, True)

                    'Edit the activity
                    If EditActivityExtened(HostApplication, HostFramework, EntityDataMode, gallanexActivity, True, cEntityManagerExtended, cEntityManagerRelation) Then
                        ' A refusal by the editor, or an exception anywhere above, leads to the
                        ' False below; by then the template has already been saved by Update.
                        Return True
                    End If
                Catch ex As Exception
                    Utilities.LogError.Write(ex, "usrViewCalendar:NewActivity")
                End Try
                Return False

        End Select
    End Function

    ''' <summary>
    ''' Unlike the other overloads, this one builds and saves the activity on both paths, and only
    ''' the editing step depends on cEditStyle. Every template field is filled from the arguments
    ''' before the single Update call.
    ''' </summary>
    Public Shared Function NewActivity(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal EntityDataMode As Utilities.GallanexEnumorators.EntityDataMode, ByVal ActivityType As ActivityType, ByVal StartTime As DateTime, ByVal EndTime As DateTime, ByVal ScheduledFor As CalendarDelegateGrantor, ByVal Regarding As String, ByVal Location As String, ByVal Priority As String, ByVal BannerColor As Color, ByVal Alarmed As Boolean, ByVal AlarmLeadMinutes As Integer, ByVal cEditStyle As EditStyle, ByVal cEntityManagerExtended As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal cEntityManagerRelation As CustomSubEntityManager(Of CustomSubEntityGallanex)) As Boolean

        Try

            Dim gallanexActivity As Framework.Activities.Activity = Nothing

            'Construct new activity from template
            Dim template As Framework.Activities.ActivityTemplate = Nothing

            ' The times and ScheduledFor are passed to CreateActivity; the remaining fields are
            ' set on the template before it is saved.
            template = HostFramework.Activities.CreateActivity(ActivityType, StartTime,
                                                               EndTime, ScheduledFor)

            ' SetContactsandAssociations runs before Regarding and Location are assigned, so those
            ' two values are the ones that get stored.
            SetContactsandAssociations(HostApplication, HostFramework, template)

            template.Regarding = Regarding
            template.Location = Location

            'Set priority
            Dim priority1 As Object
            ' Only the first priority whose name matches wins. If none matches, the template keeps
            ' the priority CreateActivity gave it. If Priority is Nothing, ToUpper throws, the
            ' exception is logged, and False is returned.
            For Each priority1 In HostFramework.Activities.GetActivityPriorities(True)
                ' The match ignores case because both sides are upper-cased; for example "high"
                ' matches a priority named "High".
                If priority1.name.ToString.ToUpper = Priority.ToUpper Then
                    template.Priority = priority1
                    Exit For
                End If
            Next

            'Set banner color
            If BannerColor <> Color.Empty Then template.BannerColor = BannerColor

            'Set alarm settings
            template.IsAlarmed = Alarmed
            ' LeadMinutes is stored even when Alarmed is False.
            template.LeadMinutes = AlarmLeadMinutes

            'Save the activity
            template.Update()

            'Get the gallanexActivity by guid
            gallanexActivity = GetActivityByGuid(HostFramework, template.ActivityId, Framework.Activities.FirstInstanceRestriction.OrganizersNextOccurrence, True)

            'Edit the gallanexActivity in Act UI
            Select Case cEditStyle
                Case EditStyle.ACT
                    ' The ACT path opens the host editor with lShowDetails False and returns True
                    ' whatever the user does in it, because the result of EditActivity is not
                    ' checked.
                    EditActivity(HostApplication, HostFramework, EntityDataMode, gallanexActivity, False, EditStyle.ACT, cEntityManagerExtended, cEntityManagerRelation)
                    Return True
                Case EditStyle.Gallanex
                    ' The Gallanex path returns True only when EditActivityExtened accepts. Any
                    ' EditStyle other than ACT or Gallanex falls through to False, even though the
                    ' activity is already saved.
                    If EditActivityExtened(HostApplication, HostFramework, EntityDataMode, gallanexActivity, True, cEntityManagerExtended, cEntityManagerRelation) Then Return True
            End Select

        Catch ex As Exception
            Utilities.LogError.Write(ex, "usrViewCalendar:NewActivity")
        End Try
        ' False is returned here for an editor refusal, an unhandled EditStyle, or any exception
        ' logged above.
        Return False


    End Function

    ''' <summary>
    ''' Edits an existing Activity and returns True only when the chosen editor reports acceptance.
    ''' A Nothing activity is treated as a date event, not as a stored activity, so the user is
    ''' instead offered a jump to the contact.
    ''' </summary>
    Public Shared Function EditActivity(ByRef HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal EntityDataMode As Utilities.GallanexEnumorators.EntityDataMode, ByVal Activity As Activity, ByVal lShowDetails As Boolean, ByVal EditStyle As EditStyle, ByVal cEntityManagerExtended As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal cEntityManagerRelation As CustomSubEntityManager(Of CustomSubEntityGallanex)) As Boolean
        Try
            ' With no activity object there is nothing for the editors to open, so the user is
            ' only asked whether to go to the contact.
            If Activity Is Nothing Then
                Try
                    Dim message As String = "Can not edit a date event from the calendar."
                    Try
                        message = "Can not edit from the calendar."
                    Catch e As Exception

                    End Try

                    ' ShowContact runs only when the user answers Yes; either way the method ends
                    ' with False.
                    If MessageBox.Show(message & vbCr & "Go to the contact and edit this date?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then

                        Dim cContact As Contact

                        cContact = Nothing
                        ACTAPPFunctions.ShowContact(HostApplication, cContact)
                    End If
                Catch ex As Exception
                    Utilities.LogError.Write(ex, "usrViewCalendar:EditActivity1a")
                End Try
            Else
                Try
                    Dim lEditAllowed As Boolean = False
                    Dim dr As DialogResult

                    ' A cleared activity must first be un-cleared: UnClearActivity asks the user,
                    ' and only a Yes sets lEditAllowed.
                    If Activity.IsCleared Then
                        dr = HostApplication.UIActivityManager.UnClearActivity(Activity)
                        If dr = Windows.Forms.DialogResult.Yes Then
                            lEditAllowed = True
                        End If
                    Else
                        ' Both branches set lEditAllowed to True, so an activity that is not
                        ' cleared is always editable, whether or not the logged-in user is its
                        ' organizer.
                        If Activity.IsLoggedUserOrganizer Then lEditAllowed = True Else lEditAllowed = True
                    End If
                    Select Case EditStyle
                        Case EditStyle.ACT

                            If lEditAllowed Then
                                ' True only when the host editor closes with OK; any other
                                ' DialogResult returns False. If lEditAllowed is False, nothing
                                ' opens and the method reaches False at the end.
                                If HostApplication.UIActivityManager.EditActivity(Activity, lShowDetails) = Windows.Forms.DialogResult.OK Then
                                    Return True
                                Else
                                    Return False
                                End If
                            End If
                        Case EditStyle.Gallanex
                            ' Passes False as the fifth argument, where the NewActivity overloads
                            ' pass True, so this call is distinguished as an edit of an existing
                            ' activity.
                            Return EditActivityExtened(HostApplication, HostFramework, EntityDataMode, Activity, False, cEntityManagerExtended, cEntityManagerRelation)
                    End Select

                Catch ex As Exception
                    Utilities.LogError.Write(ex, "usrViewCalendar:EditActivity1b")
                End Try
            End If
        Catch ex As Exception
            Utilities.LogError.Write(ex, "usrViewCalendar:EditActivity1")
        End Try
        ' Shared exit for the date-event path, for a refused un-clear, and for every logged
        ' exception.
        Return False
    End Function

    ''' <summary>
    ''' Edits the activity behind a Janus schedule appointment. The appointment's Tag decides the
    ''' path: a Contact marks a date event, and anything else is converted to an Activity.
    ''' </summary>
    Public Shared Function EditActivity(ByRef HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal cAppointment As Janus.Windows.Schedule.ScheduleAppointment, ByVal EntityDataMode As Utilities.GallanexEnumorators.EntityDataMode, ByVal lShowDetails As Boolean, ByVal cEditStyle As EditStyle, ByVal cEntityManagerExtended As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal cEntityManagerRelation As CustomSubEntityManager(Of CustomSubEntityGallanex)) As Boolean
        Try
            ' A Tag holding a Contact means the appointment is a date event from a contact, not an
            ' activity, so it cannot be edited here.
            If TypeOf (cAppointment.Tag) Is Contact Then
                Try
                    Dim message As String = "Can not edit a date event from the calendar."
                    Try
                        ' The first 11 characters of the "Type" value are dropped to build the
                        ' message. If that value is too short or missing, the exception is
                        ' swallowed and the generic message set above stays.
                        message = "Can not edit '" + cAppointment.GetValue("Type").substring(11) + "' from the calendar."

                    Catch e As Exception

                    End Try

                    If MessageBox.Show(message & vbCr & "Go to the contact and edit this date?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                        ' The Contact held in the Tag is passed straight to ShowContact, so the
                        ' user lands on the record that owns the date.
                        ACTAPPFunctions.ShowContact(HostApplication, cAppointment.Tag)
                    End If
                Catch ex As Exception
                    Utilities.LogError.Write(ex, "usrViewCalendar:EditActivity2a")
                End Try
            Else
                Try
                    Dim cActivity As Act.Framework.Activities.Activity

                    ' Option Strict Off allows this late-bound conversion. A Tag of another
                    ' non-Contact type throws here, and the error is logged as EditActivity2b with
                    ' a False result.
                    cActivity = cAppointment.Tag
                    ' A Nothing Tag means the activity is no longer available, and the user is
                    ' shown error 1103 instead of an editor.
                    If cActivity IsNot Nothing Then
                        Dim lEditAllowed As Boolean = False
                        Dim dr As DialogResult

                        ' Same un-clear rule as the Activity overload, but here lEditAllowed gates
                        ' both editor styles.
                        If cActivity.IsCleared Then
                            dr = HostApplication.UIActivityManager.UnClearActivity(cActivity)
                            If dr = Windows.Forms.DialogResult.Yes Then
                                lEditAllowed = True
                            End If
                        Else
                            If cActivity.IsLoggedUserOrganizer Then lEditAllowed = True Else lEditAllowed = True
                        End If
                        If lEditAllowed Then
                            Select Case cEditStyle
                                Case EditStyle.ACT
                                    If HostApplication.UIActivityManager.EditActivity(cActivity, lShowDetails) = Windows.Forms.DialogResult.OK Then
                                        Return True
                                    Else
                                        Return False
                                    End If
                                Case EditStyle.Gallanex
                                    Return EditActivityExtened(HostApplication, HostFramework, EntityDataMode, cActivity, False, cEntityManagerExtended, cEntityManagerRelation)
                            End Select

                        End If
                    Else

                        ' The message is built from the appointment's own StartTime and Text,
                        ' because there is no activity to describe.
                        MessageBox.Show("ERROR 1103: The appointment schedule on " & cAppointment.StartTime.ToString & " for: " & cAppointment.Text & " could not be found. The calendar will automatically be refreshed.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    End If
                Catch ex As Exception
                    Utilities.LogError.Write(ex, "usrViewCalendar:EditActivity2b")
                End Try
            End If
        Catch ex As Exception
            Utilities.LogError.Write(ex, "usrViewCalendar:EditActivity2")
        End Try
        ' False covers date events, missing activities, a refused un-clear and every logged
        ' exception, so only an accepted edit returns True.
        Return False
    End Function

    ''' <summary>
    ''' Edits the activity referenced by a grid row. The row must hold an "ACTIVITY ActivityId"
    ''' column, and the caller's lisOrganzer is passed through to GetActivityByGuid. CurrentOwner is
    ''' not used in this method.
    ''' </summary>
    Public Shared Function EditActivityFromGridEx(ByRef HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal EntityDataMode As Utilities.GallanexEnumorators.EntityDataMode, ByVal drv As DataRowView, ByVal lShowDetails As Boolean, ByVal lisOrganzer As Boolean, ByVal CurrentOwner As Contact, ByVal cEditStyle As EditStyle, ByVal cEntityManagerExtended As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal cEntityManagerRelation As CustomSubEntityManager(Of CustomSubEntityGallanex)) As Boolean

        Try
            ' IsEventDate decides from the row whether it is a date event rather than a stored
            ' activity; date events are never edited here.
            If (IsEventDate(drv)) Then

                Dim strMsg As String = "Can not edit a date event from the calendar."
                If MessageBox.Show(strMsg & vbCr & "Go to the contact and edit this date?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                    ' The activity id column is passed as text to GetCurrentContact to find the
                    ' contact that owns the date, which is then shown.
                    Dim cContact As Contact = GetCurrentContact(HostApplication, HostFramework, drv("ACTIVITY ActivityId").ToString, True)

                    ACTAPPFunctions.ShowContact(HostApplication, cContact)
                End If
            Else
                ' CType requires the column to hold a Guid. Any other value throws, the error is
                ' logged as EditActivity:guid, and False is returned.
                Dim iActivity As Act.Framework.Activities.Activity = GetActivityByGuid(HostFramework, CType(drv("ACTIVITY ActivityId"), System.Guid), Framework.Activities.FirstInstanceRestriction.OrganizersNextOccurrence, lisOrganzer)
                ' A Nothing result means no activity matches the id, and error 1103-guid is shown
                ' instead of an editor.
                If Not iActivity Is Nothing Then
                    Dim lEditAllowed As Boolean = False
                    Dim dr As DialogResult

                    If iActivity.IsCleared Then
                        dr = HostApplication.UIActivityManager.UnClearActivity(iActivity)
                        If dr = Windows.Forms.DialogResult.Yes Then
                            lEditAllowed = True
                        End If
                    Else
                        If iActivity.IsLoggedUserOrganizer Then lEditAllowed = True Else lEditAllowed = True
                    End If
                    ' Editing opens only when the activity was not cleared or the user agreed to
                    ' un-clear it; otherwise the method falls through to False.
                    If lEditAllowed Then
                        Select Case cEditStyle
                            Case EditStyle.ACT
                                If HostApplication.UIActivityManager.EditActivity(iActivity, lShowDetails) = Windows.Forms.DialogResult.OK Then
                                    Return True
                                Else
                                    Return False
                                End If
                            Case EditStyle.Gallanex
                                Return EditActivityExtened(HostApplication, HostFramework, EntityDataMode, iActivity, False, cEntityManagerExtended, cEntityManagerRelation)
                        End Select
                    End If
                Else
                    ' Unlike the appointment overload, no start time or text is quoted, because
                    ' only the row's id is at hand.
                    MessageBox.Show("ERROR 1103-guid: The appointment could not be found. The calendar will automatically be refreshed.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                End If
            End If

        Catch ex As Exception
            Utilities.LogError.Write(ex, "usrViewCalendar:EditActivity:guid")
        End Try

        ' Only an accepted edit returns True; every other outcome, including a shown date event,
        ' returns False.
        Return False
    End Function

    ''' <summary>
    ''' Deletes one activity after confirming with the user, taking one of three paths: series
    ''' items, a recurring activity, or a single activity. EventAfterDelete is raised only on the
    ''' recurring and single paths. Exceptions are passed on to the caller rather than logged.
    ''' </summary>
    Public Shared Function DeleteActivity(ByVal HostFramework As ActFramework, ByVal cActivity As Activity, ByVal cAccessor As ActivityAccessor, ByVal bShowMessage As Boolean) As Boolean
        Try
            Dim bDeleteAll As Boolean

            ' Without an accessor, one is built from the activity's own AccessorId and
            ' AccessorName, so the framework delete calls always receive an accessor.
            If cAccessor Is Nothing Then cAccessor = New ActivityAccessor(cActivity.AccessorId, cActivity.AccessorName, Nothing)

            ' A non-empty ActivitySeriesAppliedId means the activity came from an activity series,
            ' and the whole series' items are deleted after a separate OK/Cancel prompt.
            If cActivity.ActivitySeriesAppliedId <> Guid.Empty Then
                If MessageBox.Show("Are you sure you want to delete this activity series?", "Activity Series", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.OK Then
                    ' This path neither raises EventAfterDelete nor reaches the Return True below.
                    HostFramework.Activities.DeleteActivitySeriesItems(cActivity, cAccessor)
                End If
            Else
                ' The default is to delete all occurrences; only the recurring dialog can change
                ' it.
                bDeleteAll = True
                ' For recurring activities the dialog is shown even when bShowMessage is False,
                ' because the user must choose between one occurrence and all of them.
                If cActivity.RecurSpec.Period <> ActivityRecurPeriod.None Then
                    With New Act.UI.DeleteConfirmationDialogRecurring
                        If .ShowDialog = Windows.Forms.DialogResult.Cancel Then
                            .Dispose()
                            Return False
                        End If
                        ' For example, if the user picks only this occurrence of a weekly meeting,
                        ' AllOccurrences is False, and so bDeleteAll passes False to
                        ' DeleteActivity.
                        bDeleteAll = .AllOccurrences
                        .Dispose()
                    End With
                Else
                    ' With bShowMessage False, a non-recurring activity is deleted without any
                    ' prompt.
                    If bShowMessage Then
                        Dim dr As DialogResult
                        If cActivity.IsOrganizersInstance Then
                            ' Only the organizer's instance that has associations gets the
                            ' stronger warning that the delete reaches all contacts and group or
                            ' company associations.
                            If cActivity.AssociatedWith.Length > 0 Then
                                dr = MessageBox.Show("Deleting the selected activity will delete is for all contacts and group/company associations. Do you want to continue?", "Activity", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                            Else
                                dr = MessageBox.Show("Are you sure you want to delete this activity?", "Activity", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                            End If
                        Else
                            dr = MessageBox.Show("Are you sure you want to delete this activity?", "Activity", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                        End If
                        ' Cancel, or closing the box, stops the delete and returns False before
                        ' anything is removed.
                        If dr <> Windows.Forms.DialogResult.OK Then Return False
                    End If
                End If

                ' Passes bDeleteAll, which is True for single activities and the user's choice for
                ' recurring ones.
                HostFramework.Activities.DeleteActivity(cActivity, cAccessor, bDeleteAll)
                ' Listeners receive the deleted activity object after the framework delete call
                ' has returned.
                RaiseEvent EventAfterDelete(cActivity)
                Return True
            End If
        Catch ex As Exception
            ' Rethrows to the caller, unlike the create and edit methods, which log and return a
            ' result.
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Asks for one confirmation for the whole list, then deletes each activity through
    ''' DeleteActivity, which may still prompt per item: always for recurring activities and series,
    ''' and for single ones when bShowMessage is True.
    ''' </summary>
    Public Shared Function DeleteActivities(ByVal HostFramework As ActFramework, ByVal ActivityList As ActivityList, ByVal cAccessor As ActivityAccessor, ByVal bShowMessage As Boolean) As Boolean
        Try

            Dim dr As DialogResult
            ' Declining this first prompt returns False before any activity is touched.
            dr = MessageBox.Show("Are you sure you want to delete these activities?", "Impact", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            If Not dr = Windows.Forms.DialogResult.OK Then Return False

            Dim oActivity As Activity
            For Each oActivity In ActivityList
                ' Per-item results are ignored, so an item the user cancels is skipped, and the
                ' loop goes on to the next one.
                DeleteActivity(HostFramework, oActivity, cAccessor, bShowMessage)
            Next

            ' True means only that the list was confirmed and the loop finished; an exception from
            ' any item stops the loop, and the remaining items are not deleted.
            Return True

        Catch ex As Exception
            Throw ex
        End Try

    End Function


End Class
