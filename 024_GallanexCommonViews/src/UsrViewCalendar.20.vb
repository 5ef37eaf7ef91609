' Dispatches the calendar control's command-bar and context-menu clicks and creates new
' activities. The click handler first picks the active schedule, either the day view or the main
' schedule. It then routes each command key to a helper. Commands that act on a selection read
' only the first selected appointment and branch on the type of its Tag. Two ScheduleActivity
' overloads share the same path: resolve the current user's delegate grantor, default the activity
' type, choose an edit style, then call Activities.NewActivity. Ctrl+Alt forces the simple editor
' in both, and errors are logged rather than rethrown.
#Region "Imports"
Imports System.IO
Imports System.Data

Imports Janus.Windows
Imports Janus.Windows.Schedule
Imports Janus.Windows.UI.CommandBars

Imports DevComponents.DotNetBar

Imports Act.UI
Imports Act.Controls
Imports Act.Shared
Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.Framework.Activities
Imports Act.Framework.CalendarDelegates
Imports Act.Framework.MutableEntities
Imports Act.Framework.CustomEntities
Imports Act.Framework.FileIO.ExportToExcel

Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Data
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.WebService
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.Classes.UDF

Imports Google.GData.Client
Imports Google.GData.Extensions
Imports Google.GData.Calendar

#End Region

Partial Public Class UsrViewCalendar
    Inherits System.Windows.Forms.UserControl

#Region "Command Bar Click/Menu Tools Click"
    ''' <summary>
    ''' Single entry point for every command of UiCommandManager1. The Schedule local is chosen
    ''' once, so each branch below works on whichever view owns the menu.
    ''' </summary>
    Private Sub UiCommandManager1_CommandClick(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles UiCommandManager1.CommandClick
        Dim Schedule As Janus.Windows.Schedule.Schedule
        ' The day view is used only when the manager's Tag equals the day view's name. Any other
        ' Tag value, including Nothing, falls back to Schedule1, so the Tag must be set before the
        ' menu opens for commands to reach the day view.
        If UiCommandManager1.Tag = ScheduleDayView.Name Then Schedule = ScheduleDayView Else Schedule = Schedule1

        Select Case e.Command.Key
            Case Me.mnuSelectAll.Key
                SelectAll(sender, e)
            Case Me.mnuSelectNone1.Key
                SelectNone(sender, e)
            Case Me.mnuSelectMultiple.Key
                OpenSelectMultiples()
            Case Me.mnuActivityManager1.Key
                ActivityManager(sender, e)
            Case Me.mnuSelectorRefresh1.Key
                RefreshFromPopUpMenu(sender, e)
            Case Me.mnuMakeSingleColumn.Key
                MakeSingleColumn(sender, e)
            Case Me.mnuMakeUniqColumns.Key
                MakeUniqColumns(sender, e)
            Case Me.mnuSendEmails.Key
                OpenDialogPrint(1)
            Case Me.mnuMapIt.Key
                ' Only the first selected appointment is used. Contact, EventEntry and
                ' CustomSubEntityGallanex tags fall into empty branches and do nothing, so only
                ' activity tags reach OpenMapit. The same filter guards parent, status, clear
                ' and delete.
                If Schedule.SelectedAppointments.Count > 0 Then
                    If (TypeOf (Schedule.SelectedAppointments(0).Tag) Is Contact) Then
                    ElseIf (TypeOf (Schedule.SelectedAppointments(0).Tag) Is EventEntry) Then
                    ElseIf (TypeOf (Schedule.SelectedAppointments(0).Tag) Is CustomSubEntityGallanex) Then
                    Else
                        OpenMapit(Schedule.SelectedAppointments(0).Tag)
                    End If
                End If
            Case Me.mnuOpenParent.Key
                If Schedule.SelectedAppointments.Count > 0 Then
                    If (TypeOf (Schedule.SelectedAppointments(0).Tag) Is Contact) Then
                    ElseIf (TypeOf (Schedule.SelectedAppointments(0).Tag) Is EventEntry) Then
                    ElseIf (TypeOf (Schedule.SelectedAppointments(0).Tag) Is CustomSubEntityGallanex) Then
                    Else
                        ' Host application handlers are detached while the parent opens, so events
                        ' raised during OpenParent are not handled by this control. Finally
                        ' reattaches them even if OpenParent throws.
                        RemoveHostAppplicationHandlers()
                        Try
                            CustomSubEntityRelations.OpenParent(HostFramework, EntityManagerProject, Schedule.SelectedAppointments(0).Tag, EntityViewMode, EntityTabMode)
                        Finally
                            AddHostAppplicationHandlers()
                        End Try
                    End If
                End If
            Case Me.mnuOpenStatus.Key
                If Schedule.SelectedAppointments.Count > 0 Then
                    If (TypeOf (Schedule.SelectedAppointments(0).Tag) Is Contact) Then
                    ElseIf (TypeOf (Schedule.SelectedAppointments(0).Tag) Is EventEntry) Then
                    ElseIf (TypeOf (Schedule.SelectedAppointments(0).Tag) Is CustomSubEntityGallanex) Then
                    Else
                        OpenInvitationStatus(Schedule.SelectedAppointments(0).Tag)
                    End If
                End If
            Case Me.mnuACT_Schedule_Series.Key
                ' Series scheduling is skipped when there is no host application, but the calendar
                ' is still reloaded afterwards.
                If Not HostApplication Is Nothing Then
                    HostApplication.UIActivityManager.ScheduleActivitySeries(Now.Date)
                End If
                RefreshCalendar()
            Case Me.mnuOpenSeries.Key
                ' This reads SelectedAppointments(0), so the dialog opens only when an
                ' appointment is selected. The calendar is reloaded after the dialog closes so series
                ' changes appear.
                If Schedule.SelectedAppointments.Count > 0 Then
                    Dim ats As New frmActivitySeries(HostApplication, HostFramework, Schedule.SelectedAppointments(0).Tag, Me, PreferencesCVP)
                    ats.ShowDialog()
                    RefreshCalendar()
                End If
            Case Me.mnuSetDayColor.Key
                ' Only the start of the selected day range is passed, so with a selection of, say,
                ' three days only the first day gets the colour.
                SetDateColor(Schedule.SelectedDays.Start)
            Case Me.mnuAttachToProject.Key
                AttachToProject()
            Case Me.mnuAttachtoUnattach.Key
                AttachToProjectUnattach()
            Case Me.mnuAttachToContact.Key
                AttachToContacts()
            Case Me.mnuAttachToCompanies.Key
                AttachToCompanies()
            Case Me.mnuAttachToGroups.Key
                AttachToGroups()
            Case Me.mnuOpenActivity.Key
                ' Contacts and EventEntry tags are ignored. A custom sub-entity is opened through
                ' the relations helper, using the entity manager name stored in the appointment's
                ' "EntityManagerName" value. Any other tag is edited as an activity.
                If Schedule.SelectedAppointments.Count > 0 Then
                    If (TypeOf (Schedule.SelectedAppointments(0).Tag) Is Contact) Then
                    ElseIf (TypeOf (Schedule.SelectedAppointments(0).Tag) Is EventEntry) Then
                    ElseIf (TypeOf (Schedule.SelectedAppointments(0).Tag) Is CustomSubEntityGallanex) Then
                        CustomSubEntityRelations.OpenEntity(HostFramework, Schedule.SelectedAppointments(0).Tag, Schedule.SelectedAppointments(0).GetValue("EntityManagerName"), EntityViewMode, EntityTabMode)
                    Else
                        EditActivity(Schedule.SelectedAppointments(0).Tag)
                    End If
                End If
            Case ACT_Goto_contact.Key
                ' Sub-entities and activities use different lookups for their contact. A selected
                ' contact or EventEntry does nothing.
                If Schedule.SelectedAppointments.Count > 0 Then
                    If (TypeOf (Schedule.SelectedAppointments(0).Tag) Is Contact) Then
                    ElseIf (TypeOf (Schedule.SelectedAppointments(0).Tag) Is EventEntry) Then
                    ElseIf (TypeOf (Schedule.SelectedAppointments(0).Tag) Is CustomSubEntityGallanex) Then
                        GotoContactSubEntity(Schedule.SelectedAppointments(0).Tag)
                    Else
                        GotoContact(Schedule.SelectedAppointments(0).Tag)
                    End If
                End If
            Case ACT_Create_lookup.Key
                ' With no selection, or with an activity selected, a plain lookup is created. A
                ' selected sub-entity gets its own lookup. A selected contact or EventEntry
                ' creates nothing, unlike the empty-selection case.
                If Schedule.SelectedAppointments.Count > 0 Then
                    If (TypeOf (Schedule.SelectedAppointments(0).Tag) Is Contact) Then
                    ElseIf (TypeOf (Schedule.SelectedAppointments(0).Tag) Is EventEntry) Then
                    ElseIf (TypeOf (Schedule.SelectedAppointments(0).Tag) Is CustomSubEntityGallanex) Then
                        CreateLookupSubEntity(Schedule.SelectedAppointments(0).Tag)
                    Else
                        CreateLookup()
                    End If
                Else
                    CreateLookup()
                End If
            Case Me.mnuEdit.Key
                ' The resolved schedule is passed as the sender, so the edit handler acts on the
                ' day view when that view owns the menu.
                Schedule1_AppointmentEdit(Schedule, False)
            Case Me.mnuViewDetails.Key
            Case Me.ACT_Reschedule.Key
            Case Me.ACT_ReAssignUser.Key
            Case Me.mnuChange.Key
            Case Me.mnuNew.Key
                ' The instance ScheduleActivity reads the activity type from e.Command.Tag. If
                ' this command carries no tag, type 1 is used.
                ScheduleActivity(sender, e)
            Case Me.mnuClear.Key
                If Schedule.SelectedAppointments.Count > 0 Then
                    If (TypeOf (Schedule.SelectedAppointments(0).Tag) Is Contact) Then
                    ElseIf (TypeOf (Schedule.SelectedAppointments(0).Tag) Is EventEntry) Then
                    ElseIf (TypeOf (Schedule.SelectedAppointments(0).Tag) Is CustomSubEntityGallanex) Then
                    Else
                        ClearActivity(Schedule.SelectedAppointments(0).Tag, Schedule.SelectedAppointments(0))
                    End If
                End If
            Case Me.mnuDelete.Key
                If Schedule.SelectedAppointments.Count > 0 Then
                    If (TypeOf (Schedule.SelectedAppointments(0).Tag) Is Contact) Then
                    ElseIf (TypeOf (Schedule.SelectedAppointments(0).Tag) Is EventEntry) Then
                    ElseIf (TypeOf (Schedule.SelectedAppointments(0).Tag) Is CustomSubEntityGallanex) Then
                    Else
                        DeleteActivity(Schedule.SelectedAppointments(0).Tag)
                    End If
                End If
            ' Both colour commands open the colour rules dialog with the same arguments.
            Case Me.mnuColor.Key, Me.mnuColorRules.Key
                OpenColorRules(0, 0)
            Case Me.mnuDocuments.Key
                OpenDialogPrint(0)
            Case Me.mnuQuery.Key
                OpenFilter()
            Case Me.mnuQueryNew.Key
                OpenFilter()
            Case Me.mnuQueryManage.Key
                OpenFilterPanel()
            Case Me.mnuQuerySave.Key
            Case Me.mnuQueryFilterRow.Key
            Case Me.mnuQueryClear.Key
                ' This clears the filter on Schedule1 directly, not on the schedule chosen at the
                ' top of the handler.
                Schedule1.FilterCondition = Nothing
            Case Me.mnuColumns.Key
                OpenColumnsForAppointments()
            Case Me.mnuZoomIn.Key
                ExpandScheduleView()
            Case Me.mnuZoomOut.Key
                CollapseScheduleView()
            Case Me.mnuSettings.Key
                OpenAbout("TabCalendar")
            Case Me.REFRESHTASKS.Key
                RefreshCalendar()
            Case Me.EXPORT2EXCEL.Key
                OpenExportToExcel()
            Case Me.PRINT.Key
                SchedulePrintPreview(Me)
            Case Me.mnuResourceSetBuilder.Key
                OpenResourceSetBuilder()
            Case Me.mnuManageTeams.Key
                ' Delegates to the host's own command, identified by its act-ui URI, instead of
                ' opening a dialog here.
                HostApplication.ExecuteCommand("act-ui://com.act/application/menu/tools/workgroup/manageteams")
            Case Me.mnuViewToolbar.Key
                ToggleToolbar()
            Case Me.mnuHidePanels.Key
                TogglePanels()
            Case Me.RESETPANELS.Key
                ResetPanelsToDefault()
            Case Me.mnuAbout.Key
                OpenAbout("tabAbout")
            Case Me.mnuHelp.Key
                OpenHelp()
            Case Me.mnuHelpInteractive.Key
                OpenHelp()
            Case Me.mnuHelpPDF.Key
                OpenHelpPDF()
            Case Me.mnuHelpForum.Key
                System.Diagnostics.Process.Start("http://www.vendor-site.example/ACTAddonForum/")
            Case Me.mnuOptionsAppointments.Key
                OpenAbout("TabTimeLine")
            Case Me.mnuViewMode.Key
                swapViewMode()
            Case Else
                ' Command keys built at runtime, those containing "mnuACT_ScheduleCustom", create
                ' a new activity. Their command Tag supplies the ActivityType used by the instance
                ' ScheduleActivity.
                If e.Command.Key.ToString.Contains("mnuACT_ScheduleCustom") Then
                    ScheduleActivity(sender, e)
                End If
        End Select
    End Sub
#End Region

#Region "New Activity"
    ''' <summary>
    ''' Shared overload that needs no control instance. It takes the time range explicitly and
    ''' resolves the preferences, edit-style rules and entity managers itself from HostFramework,
    ''' instead of using the control's cached fields.
    ''' </summary>
    Public Shared Function ScheduleActivity(ByVal HostFramework As ActFramework, _
                                            ByVal HostApplication As ActApplication, _
                                            ByVal EntityDataMode As EntityDataMode, _
                                            ByVal ActivityType As ActivityType, _
                                            ByVal StartTime As Date, _
                                            ByVal EndTime As Date) As Activity
        Try
            ' The current user's own contact record ID is used as the accessor ID. The resulting
            ' grantor is passed to NewActivity, which receives the delegate context.
            Dim delegateGrantor As CalendarDelegateGrantor = HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId((HostFramework.Contacts.GetMyRecord()).ID)
            ' A missing type falls back to the type returned for ID 1, so the aType.Name lookup
            ' below always has a type to read.
            If ActivityType Is Nothing Then ActivityType = HostFramework.Activities.GetActivityType(1)
            ' Preferences are keyed by the user's documents folder, the workgroup path and the
            ' current database name. The edit-form rules file is therefore resolved per database.
            Dim PrefCal = New Preferences_Calendar(Environment.GetFolderPath(System.Environment.SpecialFolder.MyDocuments) + "\Gallanex Impact V4\\Gallanex.Views.Calendar\", HostFramework.SupplementalFileManager.Workgroup.Path.ToString, HostFramework.CurrentDatabase.ToString)
            Dim ds As New Rules
            ' The Rules instance created above is replaced by the one loaded from the edit-form
            ' XML. The edit style is then looked up by the activity type's name in those rules.
            ds = Activities.LoadActivityTypesFromXML(HostFramework, PrefCal.xmlFileNameCalendarTypesEditForm, True)
            Dim activityEditStyle As Activities.EditStyle = Activities.GetEditStyle(ds, ActivityType.Name)
            ' Checked after the rules lookup, so holding Ctrl+Alt at the moment of the call
            ' overrides whatever style the type's rule gave.
            If My.Computer.Keyboard.CtrlKeyDown And My.Computer.Keyboard.AltKeyDown Then activityEditStyle = Activities.EditStyle.Simple
            ' Both managers are fetched on every call here, whereas the instance overload uses the
            ' control's EntityManagerExtended and EntityManagerRelation.
            Dim EntityManagerExtended As CustomSubEntityManager(Of CustomSubEntityGallanex) = CustomSubEntity.GetEntityManager(HostFramework, ACTData.GALLANEX_EXTENDED_ACTIVITY)
            Dim EntityManagerRelation As CustomSubEntityManager(Of CustomSubEntityGallanex) = CustomSubEntity.GetEntityManager(HostFramework, ACTData.GALLANEX_RELATION_ENTITY_NAME)
            Activities.NewActivity(HostApplication, HostFramework, EntityDataMode, ActivityType, StartTime, EndTime, delegateGrantor, activityEditStyle, EntityManagerExtended, EntityManagerRelation)
        Catch ex As Exception
            LogError.Write(ex, "ScheduleActivity")
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Instance overload used by the menu. The new activity spans Schedule1's selected days, even
    ''' when the day view owns the menu.
    ''' </summary>
    Private Sub ScheduleActivity(ByVal sender As Object, ByVal e As CommandEventArgs)
        Try
            Dim delegateGrantor As CalendarDelegateGrantor = HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId((HostFramework.Contacts.GetMyRecord()).ID)
            Dim aType As ActivityType = e.Command.Tag
            If aType Is Nothing Then aType = HostFramework.Activities.GetActivityType(1)
            ' The style comes from odsTypesEditForms, the control's cached edit-form rules, rather
            ' than from rereading the XML.
            Dim activityEditStyle As Activities.EditStyle = Activities.GetEditStyle(odsTypesEditForms, aType.Name)
            ' In either relations view mode the per-type style is replaced by Default. Because the
            ' Ctrl+Alt check runs next, relations view with Ctrl+Alt held still yields Simple.
            If EntityViewMode = EntityViewMode.PRJ_View_Relations Or EntityViewMode = EntityViewMode.PRJ_View_Relations_Create_DefaultView Then activityEditStyle = Activities.EditStyle.Default
            If My.Computer.Keyboard.CtrlKeyDown And My.Computer.Keyboard.AltKeyDown Then activityEditStyle = Activities.EditStyle.Simple
            Activities.NewActivity(HostApplication, HostFramework, EntityDataMode, aType, Schedule1.SelectedDays.Start, Schedule1.SelectedDays.End, delegateGrantor, activityEditStyle, EntityManagerExtended, EntityManagerRelation)
        Catch ex As Exception
            LogError.Write(ex, "ScheduleActivity")
        End Try
    End Sub
#End Region

End Class
