' Static helpers that create, open, delete and clear Act! activities, choosing between the host's
' own activity dialogs and an extended editor according to an EditStyle value. New activities are
' built as templates from the framework's activity manager and filled with contacts, text,
' priority, banner colour and alarm. They are then written with Update, and for the ACT dialog the
' saved record is fetched back through GetLastActivityCreated. Edit entry points take an Activity,
' a calendar appointment or a grid row, resolve it to an Activity and offer to unclear a cleared
' one before routing to UIActivityManager.EditActivity or EditActivityExtened; several paths let
' Computer.isMobile override the requested style. Delete and clear helpers raise the shared
' EventAfterDelete so listeners can drop the item from a view. The create and edit methods log
' exceptions and return False, the clear methods turn them into DialogResult.Abort, and the delete
' methods rethrow them.
Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.Framework.CalendarDelegates
Imports System.Data.SqlClient
Imports Act.Framework.Contacts
Imports Act.Framework.ActivityAccessors
Imports Act.Framework.TaskManager
Imports System.IO.Path
Imports Act.Framework.Associations
Imports Gallanex.Common.Data
Imports Act.UI
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors.Mask
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraGrid.Views.Base
Imports Gallanex.Common.Toolkit.DirAndFileHelper
Imports Gallanex.Common.Utilities.Strings
Imports Act.Framework.CustomEntities
Imports System.Web
Imports System.Text.Encoding
Imports Janus.Windows.Common
Imports Act.UI.ContactControls
Imports System.Net.Mail
Imports Gallanex.Common.UI
Imports Gallanex.Document
Imports Gallanex.Common.Utilities

Partial Public Class Activities


    ''' <summary>
    ''' Creates and saves an activity scheduled for the given grantor, then opens it for editing.
    ''' The template is written with Update before any dialog opens. The ACT style returns True once
    ''' its dialog closes, other styles return EditActivityExtened's result, and any exception is
    ''' logged and gives False.
    ''' </summary>
    Public Shared Function NewActivity(
                               ByVal HostApplication As ActApplication, _
                               ByVal HostFramework As ActFramework, _
                               ByVal EntityDataMode As Utilities.GallanexEnumorators.EntityDataMode, _
                               ByVal ActivityType As Act.Framework.Activities.ActivityType, _
                               ByVal StartTime As DateTime, _
                               ByVal EndTime As DateTime, _
                               ByVal ScheduledFor As Act.Framework.CalendarDelegates.CalendarDelegateGrantor, _
                               ByVal Regarding As String, _
                               ByVal Location As String, _
                               ByVal Priority As String, _
                               ByVal BannerColor As System.Drawing.Color, _
                               ByVal Alarmed As Boolean, _
                               ByVal AlarmLeadMinutes As Integer, _
                               ByVal cEditStyle As EditStyle, _
                               ByVal cEntityManagerExtended As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex), _
                               ByVal cEntityManagerRelation As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex) _
                               ) As Boolean
        Try

            Dim cActivity As Act.Framework.Activities.Activity = Nothing
            Dim atemp As ActivityTemplate = Nothing

            ' Fields are set on the returned template before the Update call further down writes
            ' it.
            atemp = HostFramework.Activities.CreateActivity(ActivityType, StartTime, EndTime, ScheduledFor)

            '2 Set the contacts
            SetContactsandAssociations(HostApplication, HostFramework, atemp)
            atemp.Regarding = Regarding
            atemp.Location = Location

            'Get the Priority
            Dim priorities() As Act.Framework.Activities.ActivityPriority = HostFramework.Activities.GetActivityPriorities(True)
            ' Priority names are matched without regard to case by upper-casing both sides, so
            ' "high" selects a priority named "High". The first match wins, and if none matches,
            ' Priority is left as the template had it. p is typed Object, so p.name is resolved by
            ' late binding at run time. A Nothing Priority throws on ToUpper once the list has
            ' entries, which the Catch turns into False.
            For Each p As Object In priorities
                If p.name.ToString.ToUpper = Priority.ToUpper Then
                    atemp.Priority = p
                    Exit For
                End If
            Next

            ' Color is a structure, so Nothing here means the default Color.Empty; an empty colour
            ' leaves the template's banner as created.
            If BannerColor <> Nothing Then
                atemp.BannerColor = BannerColor
            End If

            'Alarm
            atemp.IsAlarmed = Alarmed
            ' LeadMinutes is stored whether or not Alarmed is True.
            atemp.LeadMinutes = AlarmLeadMinutes

            'Write to DB
            atemp.Update()

            ' The saved record is looked up again because EditActivity takes an Activity rather
            ' than the template that was just written.
            cActivity = Activities.GetLastActivityCreated(HostFramework)
            Select Case cEditStyle
                Case EditStyle.ACT
                    ' lShowDetails is False here and EditActivity's own result is not checked, so
                    ' this branch returns True once the call returns.
                    Activities.EditActivity(HostApplication, HostFramework, EntityDataMode, cActivity, False, EditStyle.ACT, cEntityManagerExtended, cEntityManagerRelation)
                    Return True
                Case Else
                    ' Every non-ACT style, including Mobile, goes to the extended editor with True
                    ' as its fifth argument, and that call's result becomes this method's result.
                    If Activities.EditActivityExtened(HostApplication, HostFramework, EntityDataMode, cActivity, True, cEntityManagerExtended, cEntityManagerRelation, cEditStyle) Then
                        Return True
                    Else
                        Return False
                    End If
            End Select

        Catch ex As Exception
            ' The error is logged under the calendar view's tag and control falls through to the
            ' final False.
            LogError.Write(ex, "usrViewCalendar:NewActivity")
        End Try

        Return False
    End Function

    ''' <summary>
    ''' Forwards to the next overload with isTimeless False; that overload decides, from lEdit and
    ''' the style, whether the activity is saved at once or opened in an editor.
    ''' </summary>
    Public Shared Function NewActivity(
                               ByVal HostApplication As ActApplication, _
                               ByVal HostFramework As ActFramework, _
                               ByVal EntityDataMode As Utilities.GallanexEnumorators.EntityDataMode, _
                               ByVal ActivityType As Act.Framework.Activities.ActivityType, _
                               ByVal StartTime As DateTime, _
                               ByVal EndTime As DateTime, _
                               ByVal cdg As Act.Framework.CalendarDelegates.CalendarDelegateGrantor, _
                               ByVal contactlist As Act.Framework.Contacts.ContactList, _
                               ByVal Regarding As String, _
                               ByVal Location As String, _
                               ByVal Priority As String, _
                               ByVal BannerColor As System.Drawing.Color, _
                               ByVal Alarmed As Boolean, _
                               ByVal AlarmLeadMinutes As Integer, _
                               ByVal cEditStyle As EditStyle, _
                               ByVal cEntityManagerExtended As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex), _
                               ByVal cEntityManagerRelation As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex), _
                               ByVal lEdit As Boolean) As Boolean
        Return NewActivity(HostApplication, _
                               HostFramework, _
                               EntityDataMode, _
                               ActivityType, _
                               StartTime, _
                               EndTime, _
                               cdg, _
                               contactlist, _
                               Regarding, _
                               Location, _
                               Priority, _
                               BannerColor, _
                               Alarmed, _
                               AlarmLeadMinutes, _
                               cEditStyle, _
                               cEntityManagerExtended, _
                               cEntityManagerRelation, _
                               lEdit, _
                               False)
    End Function

    ''' <summary>
    ''' Builds an activity for the given contact list and either saves it at once or opens an
    ''' editor, depending on lEdit. With lEdit True, the ACT style saves first and then edits the
    ''' saved record, while the other styles hand the template to EditActivityExtened without an
    ''' Update call in this method. The create date is stamped from the local clock when this method
    ''' runs.
    ''' </summary>
    Public Shared Function NewActivity(
                               ByVal HostApplication As ActApplication, _
                               ByVal HostFramework As ActFramework, _
                               ByVal EntityDataMode As Utilities.GallanexEnumorators.EntityDataMode, _
                               ByVal ActivityType As Act.Framework.Activities.ActivityType, _
                               ByVal StartTime As DateTime, _
                               ByVal EndTime As DateTime, _
                               ByVal cdg As Act.Framework.CalendarDelegates.CalendarDelegateGrantor, _
                               ByVal contactlist As Act.Framework.Contacts.ContactList, _
                               ByVal Regarding As String, _
                               ByVal Location As String, _
                               ByVal Priority As String, _
                               ByVal BannerColor As System.Drawing.Color, _
                               ByVal Alarmed As Boolean, _
                               ByVal AlarmLeadMinutes As Integer, _
                               ByVal cEditStyle As EditStyle, _
                               ByVal cEntityManagerExtended As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex), _
                               ByVal cEntityManagerRelation As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex), _
                                             ByVal lEdit As Boolean, _
                                             ByVal isTimeless As Boolean _
                               ) As Boolean
        Try

            Dim cActivity As Act.Framework.Activities.ActivityTemplate = Nothing

            ' Without a grantor the activity is created by the CreateActivity overload that takes
            ' no CalendarDelegateGrantor; with one, it is scheduled for that grantor.
            If cdg Is Nothing Then
                cActivity = HostFramework.Activities.CreateActivity(ActivityType, StartTime, EndTime)
            Else
                cActivity = HostFramework.Activities.CreateActivity(ActivityType, StartTime, EndTime, cdg)
            End If

            '2 Set the contacts
            SetContactsandAssociations(HostApplication, HostFramework, cActivity)
            ' Assigned after SetContactsandAssociations, so this list replaces whatever
            ' ActivityContacts held at that point.
            cActivity.ActivityContacts = New Act.Framework.Activities.ActivityContactCollection(contactlist)

            cActivity.Regarding = Regarding
            cActivity.Location = Location

            'Get the Priority
            Dim priorities() As Act.Framework.Activities.ActivityPriority = HostFramework.Activities.GetActivityPriorities(True)
            ' Same case-insensitive, first-match lookup as in the first overload; an unmatched
            ' name leaves Priority unchanged.
            For Each p As Object In priorities
                If p.name.ToString.ToUpper = Priority.ToUpper Then
                    cActivity.Priority = p
                    Exit For
                End If
            Next

            If BannerColor <> Nothing Then
                cActivity.BannerColor = BannerColor
            End If

            'Alarm
            cActivity.IsAlarmed = Alarmed
            cActivity.LeadMinutes = AlarmLeadMinutes

            'Mark as a timeless activity
            cActivity.IsTimeless = isTimeless

            'If it is started, then get the submit date.
            Dim dtStarted As DateTime = Date.Now
            ' The create date comes from Date.Now in local time, not from StartTime, so it records
            ' when this method ran.
            cActivity.SetCreateDate(dtStarted)

            If lEdit Then
                ' On a mobile computer the requested style is replaced by Mobile, which is then
                ' handled by the Case Else branch.
                If Computer.isMobile = True Then
                    cEditStyle = EditStyle.Mobile
                End If

                Select Case cEditStyle
                    Case EditStyle.ACT
                        ' dr starts as OK and the value returned by UIActivityManager.EditActivity
                        ' is not stored in it, so this branch returns True after the dialog
                        ' closes, whatever button was pressed.
                        Dim dr As DialogResult = DialogResult.OK
                        Dim cDone As Boolean = False
                        Dim cActivity2 As Act.Framework.Activities.Activity = Nothing
                        ' The template is saved first, and the saved record is then looked up and
                        ' handed to the host's editor with details hidden (False).
                        cActivity.Update()
                        'Write to DB
                        cActivity2 = GetLastActivityCreated(HostFramework)
                        HostApplication.UIActivityManager.EditActivity(cActivity2, False)
                        If dr = DialogResult.OK Then
                            Return True
                        Else
                            Return False
                        End If
                    Case Else
                        ' The extended editor receives the template, which has not been updated in
                        ' this method, with True as its fifth argument; whether the activity is
                        ' stored on this path is left to that call.
                        If Activities.EditActivityExtened(HostApplication, HostFramework, EntityDataMode, cActivity, True, cEntityManagerExtended, cEntityManagerRelation, cEditStyle) Then
                            Return True
                        Else
                            Return False
                        End If
                End Select
            Else
                ' With lEdit False the activity is saved directly and True is returned.
                cActivity.Update()
                Return True
            End If


        Catch ex As Exception
            LogError.Write(ex, "usrViewCalendar:NewActivity")
            ' Only this exact exception text, raised when no contact was attached, is also shown
            ' to the user; every other failure is only logged before the method returns False.
            If ex.Message = "There were no Contacts selected for the activity that was to be inserted. At least on Contact must be associated with the Activity." Then
                MessageBox.Show(ex.Message, "Impact")
            End If
        End Try

        Return False
    End Function

    ''' <summary>
    ''' Opens an existing activity for editing in the chosen style, and returns False for a Nothing
    ''' activity. A private activity whose organizer is not the logged-in user only gets an
    ''' information box, and the method returns False. Computer.isMobile is not consulted here, so
    ''' the caller's style is used as given.
    ''' </summary>
    Public Shared Function EditActivity(ByRef HostApplication As ActApplication, _
                                         ByVal HostFramework As ActFramework, _
                                         ByVal EntityDataMode As GallanexEnumorators.EntityDataMode, _
                                         ByVal Activity As Activity, _
                                         ByVal lShowDetails As Boolean, _
                                         ByVal cEditStyle As EditStyle, _
                                         ByVal cEntityManagerExtended As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex), _
                                         ByVal cEntityManagerRelation As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex) _
                                         ) As Boolean
        Dim strScript As String
        Dim cDone As Boolean
        Dim cCont As Contact
        Dim ContactId As Object
        Try
            If Activity Is Nothing Then
                Return False
            Else
                Try
                    ' And does not short-circuit, so IsLoggedUserOrganizer is read even when
                    ' IsPrivate is False.
                    If Activity.IsPrivate = True And Activity.IsLoggedUserOrganizer = False Then
                        'just edit an appointment.
                        System.Windows.Forms.MessageBox.Show("This activity is private.", "I-Calendar", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        Dim cEdit As Boolean = False
                        If Activity.IsCleared Then
                            'you need to unclear this
                            If HostApplication.UIActivityManager.UnClearActivity(Activity) = DialogResult.Yes Then
                                cEdit = True
                            End If
                        Else
                            ' edit the appointment
                            If Activity.IsLoggedUserOrganizer = True Then
                                cEdit = True
                            Else

                                cEdit = True
                            End If
                        End If


                        ' cEdit is False only when a cleared activity's unclear prompt was not
                        ' answered Yes, because both organizer branches above set it. The ACT
                        ' style then skips the dialog and reaches the final False, while other
                        ' styles still call EditActivityExtened with False as its fifth argument.
                        Select Case cEditStyle
                            Case EditStyle.ACT
                                If cEdit Then

                                    ' Only an OK from the host dialog counts as success; Cancel or
                                    ' any other result returns False.
                                    If HostApplication.UIActivityManager.EditActivity(Activity, lShowDetails) = System.Windows.Forms.DialogResult.OK Then
                                        Return True
                                    Else
                                        Return False
                                    End If
                                End If
                            Case Else
                                Return EditActivityExtened(HostApplication, HostFramework, EntityDataMode, Activity, False, cEntityManagerExtended, cEntityManagerRelation, cEditStyle)
                        End Select
                    End If
                Catch ex As Exception
                    ' The inner handler logs under its own tag, so an exception during the edit is
                    ' told apart from one in the outer block; either way the method ends at False.
                    LogError.Write(ex, "usrViewCalendar:EditActivity1b")
                End Try
            End If
        Catch ex As Exception
            LogError.Write(ex, "usrViewCalendar:EditActivity1")
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Edits whatever a calendar appointment's Tag holds. A Contact tag marks a date event, which
    ''' cannot be edited here, so the user is offered the contact instead and the method returns
    ''' False. Any other tag is treated as an Activity, and a Nothing tag produces the 1103 message
    ''' and False.
    ''' </summary>
    Public Shared Function EditActivity(ByRef HostApplication As ActApplication, _
                                        ByVal HostFramework As ActFramework, _
                                        ByVal cAppointment As Janus.Windows.Schedule.ScheduleAppointment, _
                                        ByVal EntityDataMode As GallanexEnumorators.EntityDataMode, _
                                        ByVal lShowDetails As Boolean, _
                                        ByVal cEditStyle As EditStyle, _
                                        ByVal cEntityManagerExtended As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex), _
                                        ByVal cEntityManagerRelation As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex) _
                                        ) As Boolean
        Try
            If TypeOf cAppointment.Tag Is Contact Then
                Try
                    ' This generic text is kept when the type-specific text below cannot be built.
                    Dim media As String = "Can not edit a date event from the calendar."

                    'Type is not Activity. Go to the contact and edit this date.
                    Try
                        ' GetValue is called late-bound. If the value is missing, too short for
                        ' the Substring call or not a string, the exception is swallowed and the
                        ' generic message stays.
                        media = "Can not edit '" + cAppointment.GetValue("Type").substring(11) + "' from the calendar."
                    Catch ex As Exception

                    End Try

                    If System.Windows.Forms.MessageBox.Show(media + vbCr + "Go to the contact and edit this date?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                        ' The Tag is passed as it is; the TypeOf check above guarantees it is a
                        ' Contact.
                        ACTAPPFunctions.ShowContact(HostApplication, cAppointment.Tag)
                    Else
                    End If


                Catch ex As Exception
                    LogError.Write(ex, "usrViewCalendar:EditActivity2a")
                End Try
            Else
                Try
                    ' The Tag is converted implicitly from Object, so a Tag of some other type
                    ' throws InvalidCastException, which the handler below logs before the method
                    ' returns False.
                    Dim cActivity As Activity = cAppointment.Tag
                    If cActivity IsNot Nothing Then
                        Dim cEdit As Boolean = False
                        If cActivity.IsCleared Then
                            'you need to unclear this
                            If HostApplication.UIActivityManager.UnClearActivity(cActivity) = DialogResult.Yes Then
                                cEdit = True
                            End If
                        Else
                            ' edit the appointment
                            If cActivity.IsLoggedUserOrganizer = True Then
                                cEdit = True
                            Else

                                cEdit = True
                            End If
                        End If
                        If cEdit Then
                            ' The mobile override is applied only after the unclear decision, and
                            ' the whole Select is guarded by cEdit, so a declined unclear opens no
                            ' editor on this path.
                            If Gallanex.Common.Utilities.Computer.isMobile = True Then
                                cEditStyle = EditStyle.Mobile
                            End If

                            Select Case cEditStyle
                                Case EditStyle.ACT
                                    If HostApplication.UIActivityManager.EditActivity(cActivity, lShowDetails) = System.Windows.Forms.DialogResult.OK Then
                                        Return True
                                    Else
                                        Return False
                                    End If
                                Case Else
                                    Return EditActivityExtened(HostApplication, HostFramework, EntityDataMode, cActivity, False, cEntityManagerExtended, cEntityManagerRelation, cEditStyle)
                            End Select
                        End If
                    Else
                        ' Reached when the Tag is Nothing; this method shows the message and then
                        ' returns False without refreshing anything itself.
                        MessageBox.Show("ERROR 1103: The appointment schedule on " + cAppointment.StartTime.ToString + " for: " + cAppointment.Text + " could not be found. The calendar will automatically be refreshed.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    End If
                Catch ex As Exception
                    LogError.Write(ex, "usrViewCalendar:EditActivity2b")
                End Try
            End If


        Catch ex As Exception
            LogError.Write(ex, "usrViewCalendar:EditActivity2")

        End Try
        Return False
    End Function

    'EditActivityByGuid
    Public Shared Function EditActivityFromGridEx(ByRef HostApplication As ActApplication, _
                                                  ByVal HostFramework As ActFramework, _
                                                  ByVal EntityDataMode As Utilities.GallanexEnumorators.EntityDataMode, _
                                                  ByVal drv As DataRowView, _
                                                  ByVal lShowDetails As Boolean, _
                                                    ByVal lisOrganzer As Boolean, _
                                                  ByVal CurrentOwner As Act.Framework.Contacts.Contact, _
                                                  ByVal cEditStyle As EditStyle, _
                                                  ByVal cEntityManagerExtended As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex), _
                                                  ByVal cEntityManagerRelation As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex) _
                                                  ) As Boolean
        ' Handles a grid row whose "ACTIVITY ActivityId" column identifies either a date event or
        ' an activity. After a Yes, a date event is redirected to its contact. An activity is
        ' looked up by that id among current instances, with lisOrganzer passed through. It then
        ' follows the same unclear step, mobile override and style routing as the appointment
        ' overload.
        Try

            If IsEventDate(drv) Then
                Dim media As String = "Can not edit a date event from the calendar."
                'Type is not Activity. Go to the contact and edit this date.
                If System.Windows.Forms.MessageBox.Show(media + vbCr + "Go to the contact and edit this date?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                    ' The same id column is used to find the contact, with True as the last
                    ' argument to GetCurrentContact.
                    Dim CurrentContact As Contact = GetCurrentContact(HostApplication, HostFramework, drv("ACTIVITY ActivityId").ToString, True)
                    ACTAPPFunctions.ShowContact(HostApplication, CurrentContact)
                Else
                End If
            Else
                ' The lookup is limited to current instances; a row whose activity is not found
                ' there ends in the 1103-guid message and False.
                Dim cActivity As Activity = GetActivityByGuid(HostFramework, drv("ACTIVITY ActivityId"), FirstInstanceRestriction.CurrentInstancesOnly, lisOrganzer)


                If cActivity IsNot Nothing Then
                    Dim cEdit As Boolean = False
                    If cActivity.IsCleared Then
                        'you need to unclear this
                        If HostApplication.UIActivityManager.UnClearActivity(cActivity) = DialogResult.Yes Then
                            cEdit = True
                        End If
                    Else
                        ' edit the appointment
                        If cActivity.IsLoggedUserOrganizer = True Then
                            cEdit = True
                        Else

                            cEdit = True
                        End If
                    End If

                    If cEdit Then
                        If Computer.isMobile = True Then
                            cEditStyle = EditStyle.Mobile
                        End If

                        Select Case cEditStyle
                            Case EditStyle.ACT
                                If HostApplication.UIActivityManager.EditActivity(cActivity, lShowDetails) = System.Windows.Forms.DialogResult.OK Then
                                    Return True
                                Else
                                    Return False
                                End If
                            Case Else
                                Return EditActivityExtened(HostApplication, HostFramework, EntityDataMode, cActivity, False, cEntityManagerExtended, cEntityManagerRelation, cEditStyle)
                        End Select
                    End If
                Else
                    MessageBox.Show("ERROR 1103-guid: The appointment could not be found. The calendar will automatically be refreshed.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                End If
            End If

        Catch ex As Exception
            LogError.Write(ex, "usrViewCalendar:EditActivity:guid")
        End Try

        Return False
    End Function

    '''<summary>
    ''' Deletes the Activity
    ''' </summary>
    Public Shared Function DeleteActivity(ByVal HostFramework As Act.Framework.ActFramework, ByVal cActivity As Act.Framework.Activities.Activity, ByVal cAccessor As Act.Framework.ActivityAccessors.ActivityAccessor, ByVal bShowMessage As Boolean) As Boolean
        ' Deletes one activity through the framework with an accessor, asking first unless the
        ' activity belongs to an applied series. A recurring activity always gets the recurring
        ' delete dialog, whatever bShowMessage says, and its AllOccurrences choice decides how
        ' much is removed; Cancel returns False with nothing deleted. A non-recurring activity is
        ' confirmed only when bShowMessage is True.
        Try


            If cAccessor Is Nothing Then
                ' cAccessor is ByVal, so building a fallback accessor from the activity's
                ' organizer user id here leaves the caller's variable unchanged.
                cAccessor = New ActivityAccessor(cActivity.OrganizeUserId, Nothing, Nothing)
            End If

            ' An activity that came from an applied series is deleted for all occurrences with no
            ' prompt. EventAfterDelete is raised, and control reaches the final Return True.
            If cActivity.ActivitySeriesAppliedId <> Guid.Empty Then
                HostFramework.Activities.DeleteActivity(cActivity, cAccessor, True)
                RaiseEvent EventAfterDelete(cActivity)
            Else
                Dim lAllOccurrences As Boolean = True
                ' Only recurring, non-series activities ask whether to remove all occurrences;
                ' lAllOccurrences stays True for a non-recurring activity.
                If cActivity.RecurSpec.Period <> Period.Nonrecurring Then
                    Dim dlg As Act.UI.DeleteConfirmationDialogRecurring = New Act.UI.DeleteConfirmationDialogRecurring
                    If dlg.ShowDialog = DialogResult.Cancel Then
                        ' The dialog is disposed on both the Cancel path and the normal path
                        ' before its result is used.
                        dlg.Dispose()
                        Return False
                    End If
                    lAllOccurrences = dlg.AllOccurrences
                    dlg.Dispose()
                Else
                    If bShowMessage Then
                        Dim _res As DialogResult
                        ' Only the organizer's instance that has associations gets the wider
                        ' warning that the delete reaches all contacts and group/company
                        ' associations; every other case gets the plain question. Button2, Cancel,
                        ' is the default in each prompt.
                        If cActivity.IsOrganizersInstance Then
                            If cActivity.AssociatedWith.Length > 0 Then
                                _res = MessageBox.Show("Deleting the selected activity will delete is for all contacts and group/company associations. Do you want to continue?", "Activity", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                            Else
                                _res = MessageBox.Show("Are you sure you want to delete this activity?", "Activity", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                            End If
                        Else
                            _res = MessageBox.Show("Are you sure you want to delete this activity?", "Activity", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                        End If
                        ' Any answer but OK, including closing the box, stops before deletion and
                        ' returns False.
                        If _res <> DialogResult.OK Then
                            Return False
                        End If
                    End If
                End If
                ' EventAfterDelete is raised only after the framework call returns, so listeners
                ' are not told about an activity whose delete threw.
                HostFramework.Activities.DeleteActivity(cActivity, cAccessor, lAllOccurrences)
                RaiseEvent EventAfterDelete(cActivity)
                Return True
            End If
        Catch ex As Exception
            Throw ex
        End Try
        Return True
    End Function

    '''<summary>
    ''' Deletes the Activity
    ''' </summary>
    Public Shared Function DeleteActivities(ByVal HostFramework As Act.Framework.ActFramework, ByVal ActivityList As Act.Framework.Activities.ActivityList, ByVal cAccessor As Act.Framework.ActivityAccessors.ActivityAccessor, ByVal bShowMessage As Boolean) As Boolean
        Dim _res As DialogResult
        Try

            ' One confirmation covers the whole list. After OK, each item may still ask its own
            ' question, because recurring items always show their dialog and other items prompt
            ' again when bShowMessage is True.
            _res = MessageBox.Show("Are you sure you want to delete these activities?", "Impact", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            If _res <> DialogResult.OK Then
                Return False
            End If

            For Each c As Act.Framework.Activities.Activity In ActivityList
                ' Each activity uses the given accessor, or one built from its own organizer's
                ' user id when none is given. The per-item result is ignored, so True is
                ' returned even if some items were cancelled.
                DeleteActivity(HostFramework, c, cAccessor, bShowMessage)
            Next
            Return True

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Shared Function ClearActivity(ByRef HostApplication As ActApplication, _
                                           ByVal HostFramework As ActFramework, _
                                           ByVal Activity As Activity, _
                                           ByVal cGrantor As Act.Framework.CalendarDelegates.CalendarDelegateGrantor, _
                                           ByVal cEditStyle As EditStyle _
                                           ) As DialogResult

        ' Opens the host's clear dialog for the activity under a grantor context and returns the
        ' dialog's result. With no grantor given, the one for the activity's organizer user id is
        ' looked up. On a mobile computer the style becomes Mobile, which matches neither Case and
        ' ends at DialogResult.None without a dialog; None is also returned when GetDialog yields
        ' no IClearActivityDialog.
        Try

            If cGrantor Is Nothing Then
                cGrantor = HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(Activity.OrganizeUserId)
            End If
            If Computer.isMobile = True Then
                cEditStyle = EditStyle.Mobile
            End If

            Select Case cEditStyle
                Case EditStyle.ACT
                    ' TryCast gives Nothing instead of throwing when the object returned for this
                    ' interface name is not an IClearActivityDialog.
                    Dim cDialog As Act.UI.IClearActivityDialog = TryCast(HostApplication.GetDialog("Act.UI.IClearActivityDialog"), Act.UI.IClearActivityDialog)
                    If Not cDialog Is Nothing Then
                        cDialog.Activity = Activity
                        cDialog.GrantorContext = cGrantor
                        Dim cResult As DialogResult = DialogResult.None
                        cResult = cDialog.ShowDialog(HostApplication)
                        If cResult = DialogResult.OK Then
                            ' After a successful clear the activity is fetched again among current
                            ' instances; Nothing means it no longer appears there, so listeners
                            ' are told to drop it.
                            Dim cActivity3 As Activity = Activities.GetActivityByGuid(HostFramework, Activity.ActivityId, FirstInstanceRestriction.CurrentInstancesOnly, True)
                            If cActivity3 Is Nothing Then
                                RaiseEvent EventAfterDelete(Activity)
                            Else
                                If Activity.RecurSpec.Period <> Act.Framework.Period.Nonrecurring Then
                                    'get the other summary record to compare the instances (if the other record is equal to this record, then delete the series. It is the last record in the series)

                                    'Get the first instance
                                    Dim cActivity2 As Activity = Activities.GetActivityByGuid(HostFramework, Activity.ActivityId, FirstInstanceRestriction.FirstInstanceOnly, True)
                                    ' For a recurring activity the first instance is fetched and
                                    ' compared with Is, which tests object identity. When they are
                                    ' different objects, EventAfterDelete removes just this
                                    ' occurrence from the view; when they are the same object, no
                                    ' event is raised.
                                    If Not cActivity2 Is Activity Then
                                        'delete this occurrence from the calendar only
                                        RaiseEvent EventAfterDelete(Activity)
                                    End If
                                End If
                            End If
                        End If
                        Return cResult
                    End If
                    Return DialogResult.None
                ' The Impact style shows the same dialog and runs the same re-fetch and identity
                ' checks as the ACT style, with the two branches of the final comparison written
                ' the other way round.
                Case EditStyle.Impact
                    Dim cDialog As Act.UI.IClearActivityDialog = TryCast(HostApplication.GetDialog("Act.UI.IClearActivityDialog"), Act.UI.IClearActivityDialog)
                    If Not cDialog Is Nothing Then
                        cDialog.Activity = Activity
                        cDialog.GrantorContext = cGrantor
                        Dim cResult As DialogResult = DialogResult.None
                        cResult = cDialog.ShowDialog(HostApplication)
                        ' As in the ACT style, the re-fetch and the EventAfterDelete checks here
                        ' run only when the clear dialog returned OK.
                        If cResult = DialogResult.OK Then
                        Dim cActivity3 As Activity = Activities.GetActivityByGuid(HostFramework, Activity.ActivityId, FirstInstanceRestriction.CurrentInstancesOnly, True)
                        If cActivity3 Is Nothing Then
                            RaiseEvent EventAfterDelete(Activity)
                        Else
                            If Activity.RecurSpec.Period <> Act.Framework.Period.Nonrecurring Then
                                'get the other summary record to compare the instances (if the other record is equal to this record, then delete the series. It is the last record in the series)

                                'Get the first instance
                                Dim cActivity2 As Activity = Activities.GetActivityByGuid(HostFramework, Activity.ActivityId, FirstInstanceRestriction.FirstInstanceOnly, True)
                                If cActivity2 Is Activity Then


                                Else
                                    'delete this occurrence from the calendar only
                                    RaiseEvent EventAfterDelete(Activity)
                                End If
                            End If

                        End If
                        End If
                        Return cResult
                    End If
                    Return DialogResult.None
            End Select

        Catch ex As Exception
            ' Any exception becomes Abort, for example reading OrganizeUserId from a Nothing
            ' Activity; the empty Finally adds nothing.
            Return DialogResult.Abort

        Finally

        End Try
        Return DialogResult.None
    End Function

    Public Shared Function ClearActivities(ByVal HostApplication As ActApplication, _
                                           ByVal HostFramework As ActFramework, _
                                           ByVal cActivities() As Activity _
                                           ) As DialogResult

        Try
            ' The host clears the whole array in one dialog, and the per-activity follow-up below
            ' runs only when that dialog returned OK.
            Dim cResult As DialogResult = HostApplication.UIActivityManager.ClearMultipleActivities(cActivities)

            If cResult = DialogResult.OK Then
                For Each i As Activity In cActivities
                    ' Each activity goes through the same current-instance and first-instance
                    ' checks as ClearActivity, so one OK can raise EventAfterDelete several times,
                    ' once for each affected item.
                    Dim cActivity3 As Activity = Activities.GetActivityByGuid(HostFramework, i.ActivityId, FirstInstanceRestriction.CurrentInstancesOnly, True)
                    If cActivity3 Is Nothing Then
                        RaiseEvent EventAfterDelete(i)
                    Else
                        If i.RecurSpec.Period <> Act.Framework.Period.Nonrecurring Then
                            'get the other summary record to compare the instances (if the other record is equal to this record, then delete the series. It is the last record in the series)
                            Dim cActivity4 As Activity = Activities.GetActivityByGuid(HostFramework, i.ActivityId, FirstInstanceRestriction.FirstInstanceOnly, True)
                            If Not cActivity4 Is i Then
                                'delete this occurrence from the calendar only
                                RaiseEvent EventAfterDelete(i)
                            End If
                        End If
                    End If
                Next
            End If
            Return cResult

        Catch ex As Exception
            Return DialogResult.Abort
        End Try
        ' The dialog's result is passed back after a normal run, and Abort on an exception.
        Return DialogResult.None
    End Function


    Public Shared Function UnClearActivity(ByRef HostApplication As ActApplication, _
                                           ByVal cActivity As Activity _
                                           ) As DialogResult


        Try
            ' Returns the host dialog's result unchanged. This is the same UIActivityManager call
            ' that the edit methods compare with DialogResult.Yes, and an exception becomes Abort.
            Return HostApplication.UIActivityManager.UnClearActivity(cActivity)

        Catch ex As Exception
            Return DialogResult.Abort

        Finally

        End Try
    End Function

    Public Function GetTaskListItems(ByVal sortCriteria As ActivitySortCriteria, _
                        ByVal filterCriteria As IActivityFilterCriteria, _
                        ByVal startRange As Date, _
                        ByVal endRange As Date, _
                        ByVal showFirstRestiction As FirstInstanceRestriction, _
                        ByVal deferInitialLoad As Boolean _
                        ) As Act.Framework.Activities.ActivityList
        Return Nothing
    End Function

End Class
