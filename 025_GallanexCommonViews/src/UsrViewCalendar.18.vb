' Handles clicks on the calendar control's command bars and context menus, sending each command
' key to the matching action, and creates new activities through two ScheduleActivity overloads.
' The click handler first picks the target view from the command manager's Tag, then reads the
' first selected appointment. It branches on that appointment's Tag type: Contact, Google
' EventEntry, CustomSubEntityGallanex or any other object, which is treated as an activity. Both
' overloads look up the current user's calendar delegate grantor and resolve an edit style, then
' hand off to Activities.NewActivity. The Shared overload takes all of this context as parameters,
' while the instance overload reads it from the control's fields and the current day selection.
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.Framework.Activities
Imports Act.Framework.Contacts
Imports Act.Framework.CalendarDelegates
Imports Act.Framework.Documents
Imports Act.UI
Imports Act.UI.ActWinApp

Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.AccessControlLists

Imports Janus.Windows.Schedule
Imports Janus.Windows.CalendarCombo
Imports Janus.Windows.TimeLine
Imports Janus.Windows.UI.CommandBars
Imports Janus.Windows.UI.Dock

Imports DevExpress.XtraCharts
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraEditors

Partial Public Class UsrViewCalendar
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Every command from UiCommandManager1 arrives here. Keys that match no case are ignored,
    ''' unless the key name contains "mnuACT_ScheduleCustom".
    ''' </summary>
    Private Sub UiCommandManager1_CommandClick(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles UiCommandManager1.CommandClick
        Dim ScheduleView As Schedule
        ' The Tag names the schedule control that the command applies to. A Tag equal to
        ' ScheduleDayView's name selects the day view, and any other value selects Schedule1. All
        ' appointment-based cases below then use ScheduleView.
        If UiCommandManager1.Tag = Me.ScheduleDayView.Name Then
            ScheduleView = Me.ScheduleDayView
        Else
            ScheduleView = Me.Schedule1
        End If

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
                ' Only the first selected appointment is acted on. Appointments tagged with a
                ' Contact, a Google EventEntry or a CustomSubEntityGallanex are skipped without any
                ' message, because the empty Then branch does nothing.
                If ScheduleView.SelectedAppointments.Count > 0 Then
                    If TypeOf ScheduleView.SelectedAppointments(0).Tag Is Contact OrElse _
                        TypeOf ScheduleView.SelectedAppointments(0).Tag Is Google.GData.Calendar.EventEntry OrElse _
                        TypeOf ScheduleView.SelectedAppointments(0).Tag Is CustomSubEntityGallanex Then
                    Else
                        OpenMapit(ScheduleView.SelectedAppointments(0).Tag)
                    End If
                End If

           ' Opening the parent is skipped for contacts, Google events and sub-entity items, the
           ' same as for Map It.
           Case Me.mnuOpenParent.Key
                If ScheduleView.SelectedAppointments.Count > 0 Then
                    If TypeOf ScheduleView.SelectedAppointments(0).Tag Is Contact OrElse _
                       TypeOf ScheduleView.SelectedAppointments(0).Tag Is Google.GData.Calendar.EventEntry OrElse _
                       TypeOf ScheduleView.SelectedAppointments(0).Tag Is CustomSubEntityGallanex Then
                    Else
                        ' The host application's handlers stay detached while the parent record
                        ' opens. The Finally block reattaches them even when Exit Select leaves
                        ' early or OpenParent throws. With no Catch here, an exception still
                        ' leaves the handler after the Finally block runs.
                        Me.RemoveHostAppplicationHandlers()
                        Try

                            Dim LocalFileName As String
                            ' Builds workgroup path + "\Gallanex\Toolkit\" + entity name + "\" + form
                            ' file name. For example, "C:\WG", "Project" and "Cal.xml" give
                            ' "C:\WG\Gallanex\Toolkit\Project\Cal.xml".
                            LocalFileName = String.Concat(String.Concat(HostFramework.SupplementalFileManager.Workgroup.Path.ToString + "\Gallanex\Toolkit\", EntityManagerProject.ManagedEntity.Name), "\") + ProjectViewsRow("CalendarDataEntryForm")
                            ' When the layout file is missing, the user sees the expected file
                            ' name and is sent to the Projects tab to pick a layout. Exit Select
                            ' then skips OpenParent.
                            If Not System.IO.File.Exists(LocalFileName) Then
                                MessageBox.Show("Layout file not found." + vbCr + vbCr + ProjectViewsRow("CalendarDataEntryForm") + vbCr + vbCr + "please select your layout file on the next form.", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                OpenAbout("TabProjects")
                                Exit Select
                            End If

                            CustomSubEntityRelations.OpenParent(HostApplication, HostFramework, EntityManagerProject, EntityManagerRelation, ScheduleView.SelectedAppointments(0).Tag, EntityViewMode, EntityTabMode, LocalFileName)

                        Finally
                            Me.AddHostAppplicationHandlers()
                        End Try
                    End If
                End If

            Case Me.mnuOpenStatus.Key
                If ScheduleView.SelectedAppointments.Count > 0 Then
                    If TypeOf ScheduleView.SelectedAppointments(0).Tag Is Contact OrElse _
                        TypeOf ScheduleView.SelectedAppointments(0).Tag Is Google.GData.Calendar.EventEntry OrElse _
                        TypeOf ScheduleView.SelectedAppointments(0).Tag Is CustomSubEntityGallanex Then
                    Else
                        OpenInvitationStatus(ScheduleView.SelectedAppointments(0).Tag)
                    End If
                End If

            ' The calendar refreshes even when there is no host application and no series dialog
            ' was shown.
            Case Me.mnuACT_Schedule_Series.Key
                If HostApplication IsNot Nothing Then
                    HostApplication.UIActivityManager.ScheduleActivitySeries(Now.Date)
                End If
                Me.RefreshCalendar()

            ' Unlike most cases here, this one does not check the appointment's Tag type. Whatever
            ' the Tag holds is passed to frmActivitySeries, and the calendar refreshes after the
            ' modal dialog closes.
            Case Me.mnuOpenSeries.Key
                If ScheduleView.SelectedAppointments.Count > 0 Then
                    Dim frm As frmActivitySeries = New frmActivitySeries(CType(HostApplication, ActApplication), Me.HostFramework, ScheduleView.SelectedAppointments(0).Tag, Me, PreferencesCVP)
                    frm.ShowDialog()
                    Me.RefreshCalendar()
                End If

            Case Me.mnuSetDayColor.Key
                ' Only the first day of the current day selection is colored.
                Me.SetDateColor(ScheduleView.SelectedDays.Start)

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

            ' Here CustomSubEntityGallanex items are accepted and routed to SubItemEdit, while
            ' every other non-contact, non-Google Tag goes to EditActivity.
            Case Me.mnuOpenActivity.Key
                If ScheduleView.SelectedAppointments.Count > 0 Then
                    If TypeOf ScheduleView.SelectedAppointments(0).Tag Is Contact OrElse _
                        TypeOf ScheduleView.SelectedAppointments(0).Tag Is Google.GData.Calendar.EventEntry Then
                    Else
                        If TypeOf ScheduleView.SelectedAppointments(0).Tag Is CustomSubEntityGallanex Then
                            SubItemEdit(ScheduleView.SelectedAppointments(0).Tag)
                        Else
                            EditActivity(ScheduleView.SelectedAppointments(0).Tag)
                        End If
                    End If
                End If

            ' Sub-entity items use GotoContactSubEntity and all other activity Tags use
            ' GotoContact. Contacts and Google events are ignored.
            Case Me.ACT_Goto_contact.Key
                If ScheduleView.SelectedAppointments.Count > 0 Then
                    If TypeOf ScheduleView.SelectedAppointments(0).Tag Is Contact OrElse _
                        TypeOf ScheduleView.SelectedAppointments(0).Tag Is Google.GData.Calendar.EventEntry Then
                    Else
                        If TypeOf ScheduleView.SelectedAppointments(0).Tag Is CustomSubEntityGallanex Then
                            GotoContactSubEntity(ScheduleView.SelectedAppointments(0).Tag)
                        Else
                            GotoContact(ScheduleView.SelectedAppointments(0).Tag)
                        End If
                    End If
                End If

            ' CreateLookup without arguments runs both when nothing is selected and when the first
            ' selection is a plain activity. Only sub-entity items get their own lookup, and
            ' contacts and Google events do nothing.
            Case Me.ACT_Create_lookup.Key
                If ScheduleView.SelectedAppointments.Count > 0 Then
                    If TypeOf ScheduleView.SelectedAppointments(0).Tag Is Contact OrElse _
                       TypeOf ScheduleView.SelectedAppointments(0).Tag Is Google.GData.Calendar.EventEntry Then
                    Else
                        If TypeOf ScheduleView.SelectedAppointments(0).Tag Is CustomSubEntityGallanex Then
                            CreateLookupSubEntity(ScheduleView.SelectedAppointments(0).Tag)
                        Else
                            CreateLookup()
                        End If
                    End If
                Else
                    CreateLookup()
                End If

            Case Me.mnuEdit.Key
                Schedule1_AppointmentEdit(ScheduleView, False)

            ' These keys end the handler without doing anything, which gives the same result as
            ' leaving them unmatched.
            Case Me.mnuViewDetails.Key
                Exit Sub

            Case Me.ACT_Reschedule.Key
                Exit Sub

            Case Me.ACT_ReAssignUser.Key
                Exit Sub

            Case Me.mnuChange.Key
                Exit Sub

            Case Me.mnuNew.Key
                ScheduleActivity(sender, e)

            Case Me.mnuClear.Key
                ' ClearActivity receives both the Tag and the appointment itself. Delete, by
                ' contrast, receives only the Tag.
                If ScheduleView.SelectedAppointments.Count > 0 Then
                    If TypeOf ScheduleView.SelectedAppointments(0).Tag Is Contact OrElse _
                                        TypeOf ScheduleView.SelectedAppointments(0).Tag Is Google.GData.Calendar.EventEntry OrElse _
                        TypeOf ScheduleView.SelectedAppointments(0).Tag Is CustomSubEntityGallanex Then
                    Else
                        ClearActivity(ScheduleView.SelectedAppointments(0).Tag, ScheduleView.SelectedAppointments(0))
                    End If
                End If

            Case Me.mnuDelete.Key
                If ScheduleView.SelectedAppointments.Count > 0 Then
                    If TypeOf ScheduleView.SelectedAppointments(0).Tag Is Contact OrElse _
                                        TypeOf ScheduleView.SelectedAppointments(0).Tag Is Google.GData.Calendar.EventEntry OrElse _
                        TypeOf ScheduleView.SelectedAppointments(0).Tag Is CustomSubEntityGallanex Then
                    Else
                        DeleteActivity(ScheduleView.SelectedAppointments(0).Tag)
                    End If
                End If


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
                Exit Sub

            Case Me.mnuQueryFilterRow.Key
                Exit Sub

            ' The filter is always cleared on Schedule1, whichever view ScheduleView points to.
            Case Me.mnuQueryClear.Key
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
                ' Print preview follows the current view mode: schedule mode previews the
                ' schedule, and every other mode previews the timeline.
                If ViewModeCurrent = ViewMode.Schedule Then
                    SchedulePrintPreview(Me)
                Else
                    TimelinePrintPreview(Me)
                End If

            Case Me.mnuResourceSetBuilder.Key
                OpenResourceSetBuilder()

            Case Me.mnuManageTeams.Key
                ' The Manage Teams dialog opens by passing an ACT UI command URI to the host
                ' application.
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
                ' The forum page opens through the shell's default handler for the address.
                Process.Start("http://www.vendor.example/ACTAddonForum/")

            Case Me.mnuOptionsAppointments.Key
                OpenAbout("TabTimeLine")

            Case Me.mnuViewMode.Key
                swapViewMode()

            Case Else
                ' Custom schedule commands share the instance ScheduleActivity. That method reads
                ' the activity type from the command's Tag.
                If e.Command.Key.ToString.Contains("mnuACT_ScheduleCustom") Then
                    ScheduleActivity(sender, e)

                End If
        End Select


    End Sub

    ''' <summary>
    ''' The same creation flow as the instance overload, but for callers without a calendar control:
    ''' every piece of context comes in as a parameter. No read-only override for view modes 5 and 6
    ''' is applied here. Exceptions are logged and not rethrown.
    ''' </summary>
    Public Shared Function ScheduleActivity(ByVal HostFramework As ActFramework, ByVal HostApplication As Act.UI.ActApplication, _
                                            ByVal EntityDataMode As GallanexEnumorators.EntityDataMode, ByVal ActivityType As ActivityType, _
                                            ByVal StartTime As Date, ByVal EndTime As Date, ByVal odsTypesEditForms As Rules) As Activity

        Try

            Dim CDG As CalendarDelegateGrantor
            ' The delegate grantor is looked up by the current user's own contact record ID, which
            ' ties the new activity to that user's delegate rights.
            CDG = HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(HostFramework.Contacts.GetMyRecord.ID)

            ' A missing activity type falls back to the type with ID 1.
            If CType(ActivityType, Object) Is Nothing Then ActivityType = HostFramework.Activities.GetActivityType(1)
            ' The edit style comes from the rules table, keyed by the activity type's name.
            Dim EditStyle As Classes.Activities.EditStyle = Gallanex.Common.Classes.Activities.GetEditStyle(odsTypesEditForms, ActivityType.Name)
            ' Holding Ctrl and Alt together overrides the rules table and creates the activity
            ' without showing its edit form.
            If My.Computer.Keyboard.CtrlKeyDown And My.Computer.Keyboard.AltKeyDown Then EditStyle = Classes.Activities.EditStyle.notshow

            Dim EntityManagerExtended As CustomSubEntityManager(Of CustomSubEntityGallanex)
            ' The extended-activity and relation managers are looked up by entity name on each
            ' call, because a Shared method cannot read the instance fields.
            EntityManagerExtended = Classes.CustomSubEntity.GetEntityManager(HostFramework, ACTData.GALLANEX_EXTENDED_ACTIVITY)

            Dim EntityManagerRelation As CustomSubEntityManager(Of CustomSubEntityGallanex)
            EntityManagerRelation = Classes.CustomSubEntity.GetEntityManager(HostFramework, ACTData.GALLANEX_RELATION_ENTITY_NAME)

            Gallanex.Common.Classes.Activities.NewActivity(HostApplication, HostFramework, EntityDataMode, ActivityType, StartTime, EndTime, CDG, EditStyle, EntityManagerExtended, EntityManagerRelation)

        Catch ex As Exception
            LogError.Write(ex, "ScheduleActivity")
        End Try

        ' Callers get Nothing whether creation succeeded or failed, so the new activity is never
        ' returned from here.
        Return Nothing
    End Function
       

    ''' <summary>
    ''' Creates an activity for the current day selection, using the command's Tag as the activity
    ''' type.
    ''' </summary>
    Private Sub ScheduleActivity(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs)
        Try
            Cursor.Current = Cursors.WaitCursor

            Dim CDG As CalendarDelegateGrantor
            CDG = HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(HostFramework.Contacts.GetMyRecord.ID)

            ' A Tag of any other type makes CType throw. That error is caught and logged below,
            ' and no activity is created.
            Dim ActivityType As Act.Framework.Activities.ActivityType = CType(e.Command.Tag, Act.Framework.Activities.ActivityType)
            If CType(ActivityType, Object) Is Nothing Then ActivityType = HostFramework.Activities.GetActivityType(1)
            Dim EditStyle As Classes.Activities.EditStyle = Gallanex.Common.Classes.Activities.GetEditStyle(odsTypesEditForms, ActivityType.Name)
            ' View modes 5 and 6 force a read-only edit form. Because the Ctrl+Alt check runs
            ' next, holding both keys still switches the style to notshow. For example, in mode 5
            ' with Ctrl+Alt held, no form is shown.
            If EntityViewMode = 5 Or EntityViewMode = 6 Then EditStyle = Classes.Activities.EditStyle.ReadOnly
            If My.Computer.Keyboard.CtrlKeyDown And My.Computer.Keyboard.AltKeyDown Then EditStyle = Classes.Activities.EditStyle.notshow

            ' Start and end come from Schedule1's selected days, even when the command came from
            ' the day view. Selecting Monday through Wednesday passes Monday's start and
            ' Wednesday's end. The entity managers are the control's own fields.
            Gallanex.Common.Classes.Activities.NewActivity(CType(HostApplication, Act.UI.ActApplication), HostFramework, Me.EntityDataMode, ActivityType, Schedule1.SelectedDays.Start, Schedule1.SelectedDays.End, CDG, EditStyle, EntityManagerExtended, EntityManagerRelation)

        Catch ex As Exception
            ' Every failure is logged under the same "ScheduleActivity" label as the Shared
            ' overload.
            LogError.Write(ex, "ScheduleActivity")
        End Try

    End Sub

    
End Class
