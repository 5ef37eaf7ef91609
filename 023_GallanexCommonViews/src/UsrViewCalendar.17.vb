' Holds the calendar control's handlers that open dialogs and outside views. Most of them show a
' modal form built from the shared host application, host framework and calendar preferences, then
' call RefreshCalendar so the schedule picks up whatever the form changed. Others hand off to the
' shell or the host's contact list: a help PDF, a map search for an activity's first contact, or a
' lookup of the contacts behind the appointments on screen. Nearly every handler wraps its work in
' Try and sends failures to LogError.Write under its own label, so an error leaves the calendar as
' it was.
Imports Gallanex.Common.GridEx
Imports Janus.Windows.Schedule
Imports Gallanex.Common.Classes
Imports Janus.Windows.GridEX
Imports Gallanex.Common.Utilities

Partial Public Class UsrViewCalendar
    Inherits System.Windows.Forms.UserControl

#Region " Declarations "

    'General

    'Versions

    'Calendar

#End Region


    ''' <summary>
    ''' Opens the help PDF from the plugin folder through the shell. If that file is missing, the
    ''' user is told and can pick a file, which is opened only when the picker returns OK.
    ''' </summary>
    Private Sub OpenHelpPDF()
        Dim helpFile As String = Application.StartupPath & "\\Plugins\Gallanex Computing\Impact Suite.PDF"
        If IO.File.Exists(helpFile) Then
            Process.Start(helpFile)
        Else
            Dim message As String = "Help file named 'Gallanex.UI.Impact.v12.pdf' was not found." & vbCrLf & "Please locate it on the next window."
            MessageBox.Show(message, "Gallanex.UI.Impact.v12.chm", MessageBoxButtons.OK, MessageBoxIcon.Question)
            Dim dialog As New OpenFileDialog
            dialog.DefaultExt = "pdf"
            dialog.InitialDirectory = Application.StartupPath & "\\Plugins\Gallanex Computing\"
            dialog.FileName = "Gallanex.UI.Impact.v12.pdf"
            dialog.Filter = "Help Files|*.PDF|All Files| *.*"
            dialog.Title = "Gallanex.UI.Impact.v12.pdf"
            If dialog.ShowDialog(Me) = DialogResult.OK Then
                Process.Start(dialog.FileName)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens a map search in the default browser for the address of the activity's first linked
    ''' contact. An activity with no contacts does nothing, and any failure while reading the
    ''' contact or address is only logged.
    ''' </summary>
    Public Sub OpenMapit(ByVal Activity As Act.Framework.Activities.Activity)
        Try
            If Activity.ActivityContacts.Count <> 0 Then
                Process.Start("https://www.google.com/maps/place/" & GeoCode.GetContactAddress(Gallanex.Common.Classes.Activities.GetContacts(HostFramework, Activity)(0), HostFramework))
            End If
        Catch ex As Exception
            LogError.Write(ex, "OpenMapit")
        End Try
    End Sub

    Public Sub OpenFilters()
        Try
            MessageBox.Show("Not implemeneted yet")
        Catch ex As Exception
            LogError.Write(ex, "OpenFilters")
        End Try
    End Sub

    ''' <summary>
    ''' Lets the user pick the columns of the schedule's task grid. Any result other than Cancel
    ''' saves that grid's layout to the current schedule layout file in the preference folder before
    ''' refreshing, so the choice lasts beyond this session.
    ''' </summary>
    Private Sub OpenColumnsForAppointments()
        Try
            Dim frm As New frmSelectColumnsTaskList(HostApplication, HostFramework, Me.usrGridExSchedule.GridEXTasks, EntityNameProject, PreferencesCVP)
            frm.Text = "Select fields"
            If Not frm.ShowDialog() = DialogResult.Cancel Then
                GridExFunctions.GridExSaveLayouts(PreferencesCVP.PreferenceFolder & PreferencesCVP.xmlFileNameCurrentLayoutSchedule, Me.usrGridExSchedule.GridEXTasks, ApplicationMode)
                RefreshCalendar()
            End If
            frm.Dispose()
        Catch ex As Exception
            LogError.Write(ex, "GridExShowFields")
        End Try
    End Sub

    ''' <summary>
    ''' Edits the columns of the task list grid, not the schedule grid. Unlike the appointments
    ''' version, it saves no layout and only refreshes.
    ''' </summary>
    Private Sub OpenColumns()
        Try
            Dim frm As New frmSelectColumnsTaskList(HostApplication, HostFramework, GridExTaskList, EntityNameProject, PreferencesCVP)
            frm.Text = "Select fields"
            If Not frm.ShowDialog() = DialogResult.Cancel Then
                RefreshCalendar()
            End If
            frm.Dispose()
        Catch ex As Exception
            LogError.Write(ex, "GridExShowFields")
        End Try
    End Sub

    ''' <summary>
    ''' Refreshes whatever way the resource set form was closed. There is no Try here, so an error
    ''' goes to the caller.
    ''' </summary>
    Private Sub OpenResourceSetBuilder()
        Dim frm As New frmResourceSets(HostApplication, HostFramework, PreferencesCVP)
        frm.ShowDialog()
        RefreshCalendar()
    End Sub

    ''' <summary>
    ''' Sends the current schedule view to ScheduleFunctions.PrintPreview. Before that it checks the
    ''' export feature, copies templates, picks a font and a title, and reads the work-week days
    ''' from preferences.
    ''' </summary>
    Public Sub OpenExportToExcel()
        Dim fontName As String
        Dim fontSize As Integer
        Dim showTime As Boolean
        Dim users As String
        Dim templateFolder As String
        Try
            ' The permission check comes first, so a user without the export feature gets the
            ' message and nothing else runs.
            If Not HostFramework.Features.IsAllowed(Act.Framework.Features.FeatureManager.DataExchange_ExportToExcel_ListViewsOnly) Then
                MessageBox.Show("You do not have privilages to export. Please contact you system administrator.", "Export", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                Exit Sub
            End If

            ' Copying templates has its own Try, so a failed copy is logged and the export still
            ' goes on, using whatever templates are already in the shared preference folder.
            Try
                templateFolder = Application.StartupPath & "\\Plugins\Gallanex Computing\CalendarTemplates\"
                If Gallanex.Common.Utilities.Computer.FolderExists(templateFolder) Then
                    Gallanex.Common.Utilities.Computer.CopyDirectory(templateFolder, PreferencesCVP.PreferenceFolderShared, False)
                End If
            Catch ex As Exception
                LogError.Write(ex, "PopulateFormsTemplates")
            End Try

            ' Arial 9 is the default. Each view overrides the name or size only when its
            ' preference is not empty, e.g. a week view with Schedule.PrintWeekFont.Size set to
            ' "11" gives 11. Views not listed keep the default, and a size that is not numeric
            ' makes CInt throw into the outer catch, so nothing is exported.
            fontName = "Arial"
            fontSize = 9
            Select Case Schedule1.View
                Case ScheduleView.DayView
                    If PreferencesCVP.GetValue("Schedule.PrintDayFont.Name") <> String.Empty Then fontName = PreferencesCVP.GetValue("Schedule.PrintDayFont.Name")
                    If PreferencesCVP.GetValue("Schedule.PrintDayFont.Size") <> String.Empty Then fontSize = CInt(PreferencesCVP.GetValue("Schedule.PrintDayFont.Size"))
                Case ScheduleView.WeekView, ScheduleView.WorkWeek
                    If PreferencesCVP.GetValue("Schedule.PrintWeekFont.Name") <> String.Empty Then fontName = PreferencesCVP.GetValue("Schedule.PrintWeekFont.Name")
                    If PreferencesCVP.GetValue("Schedule.PrintWeekFont.Size") <> String.Empty Then fontSize = CInt(PreferencesCVP.GetValue("Schedule.PrintWeekFont.Size"))
                Case ScheduleView.MonthView
                    If PreferencesCVP.GetValue("Schedule.PrintMonthFont.Name") <> String.Empty Then fontName = PreferencesCVP.GetValue("Schedule.PrintMonthFont.Name")
                    If PreferencesCVP.GetValue("Schedule.PrintMonthFont.Size") <> String.Empty Then fontSize = CInt(PreferencesCVP.GetValue("Schedule.PrintMonthFont.Size"))
            End Select

            showTime = True
            ' Time is hidden only when the preference equals "TRUE"; any other value, empty
            ' included, keeps it shown.
            If PreferencesCVP.GetValue("Schedule.HideTime") = "TRUE" Then showTime = False

            ' Builds the title list from the enabled rows of the Rules table, joined by " ; ". For
            ' example, enabled rows "Ann" and "Bob" give "Ann ; Bob", and the title becomes the
            ' database name, " - ", then that list.
            users = String.Empty
            For Each row As DataRow In odsAvailUsers.Tables("Rules").Rows
                If row("isEnabled") = True Then
                    users = users + IIf(users = String.Empty, "", " ; ") + row("Column2")
                End If
            Next

            ' Each work-week day is on only when its preference is exactly "TRUE". The export
            ' starts at the first date of the schedule's visible range.
            ScheduleFunctions.PrintPreview(HostApplication, Schedule1, PreferencesCVP.PreferenceFolderShared, HostFramework.CurrentDatabase & " - " & users, _
                CBool(IIf(PreferencesCVP.GetValue("Schedule.WorkWeek.Monday") = "TRUE", True, False)), _
                CBool(IIf(PreferencesCVP.GetValue("Schedule.WorkWeek.Tuesday") = "TRUE", True, False)), _
                CBool(IIf(PreferencesCVP.GetValue("Schedule.WorkWeek.Wednesday") = "TRUE", True, False)), _
                CBool(IIf(PreferencesCVP.GetValue("Schedule.WorkWeek.Thursday") = "TRUE", True, False)), _
                CBool(IIf(PreferencesCVP.GetValue("Schedule.WorkWeek.Friday") = "TRUE", True, False)), _
                CBool(IIf(PreferencesCVP.GetValue("Schedule.WorkWeek.Saturday") = "TRUE", True, False)), _
                CBool(IIf(PreferencesCVP.GetValue("Schedule.WorkWeek.Sunday") = "TRUE", True, False)), _
                Schedule1.DateRange.Start, fontName, CStr(fontSize), showTime)
        Catch ex As Exception
            LogError.Write(ex, "OpenExportToExcel")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the designer form on the given tab. Preferences are saved first so the form reads
    ''' current values, and an empty schedule is bound and refreshed before the form is shown.
    ''' </summary>
    Public Sub OpenAbout(ByVal DefaultTabName As String)
        Try
            SavePreferences()
            If Schedule1.Appointments.Count = 0 Then
                BindSelectorsAll()
                RefreshCalendar()
            End If
            ' In timeline mode the tab argument is overridden, so the designer always opens on the
            ' timeline tab. The timeline control is passed only if a timeline exists, otherwise
            ' Nothing.
            If ViewModeCurrent = ViewMode.Timeline Then DefaultTabName = "TabTimeLines"
            Dim timeLineControl As Janus.Windows.TimeLine.TimeLine = Nothing
            If Not Timeline Is Nothing Then timeLineControl = Timeline.TimeLineControl
            Dim frm As New frmDesignerCal(HostApplication, HostFramework, PreferencesCVP, Preferences, Gallanex.Common.Utilities.GallanexEnumorators.PluginMode.Calendar, ApplicationMode, timeLineControl, DefaultTabName)
            ' Only OK reloads. Selectors are rebound and preferences reloaded before the refresh,
            ' so the calendar is rebuilt with the new settings. An open timeline is then refetched
            ' and redrawn.
            If frm.ShowDialog(HostApplication) = DialogResult.OK Then
                BindSelectorsAll()
                LoadPreferences(Me)
                RefreshCalendar()
                If Not Timeline Is Nothing Then
                    Timeline.Refetch()
                    Timeline.Refresh()
                End If
                ' The cached sub-entity edit form is unbound, cleared, disposed and set to
                ' Nothing, so no later code uses an instance made under the old settings.
                If Not frmSubEntityItemEditGallanex Is Nothing Then
                    frmSubEntityItemEditGallanex.UnBindControls()
                    frmSubEntityItemEditGallanex.ClearEntityBindingSource()
                    frmSubEntityItemEditGallanex.Dispose()
                    frmSubEntityItemEditGallanex = Nothing
                End If
            End If
            frm.Dispose()
        Catch ex As Exception
            LogError.Write(ex, "OpenAbout")
        End Try
    End Sub

    ''' <summary>
    ''' A value of -1 for CurrentRow or FirstRow means use the task grid's own current row or first
    ''' visible row. Any other value is passed on unchanged.
    ''' </summary>
    Public Sub OpenColorRules(ByVal CurrentRow As Integer, ByVal FirstRow As Integer)
        Try
            Dim frm As New frmRulesCVP(HostFramework)
            frm.AryConditions = AryColorRules
            frm.oGrid = GridExTaskList
            If Not CurrentRow = -1 Then
                frm.CurrentRow = CurrentRow
            Else
                frm.CurrentRow = GridExTaskList.Row
            End If
            If Not FirstRow = -1 Then
                frm.FirstRow = FirstRow
            Else
                frm.FirstRow = GridExTaskList.FirstRow
            End If
            frm.oDataSetRule = odsColorsRules
            frm.TableNameRule = PreferencesCVP.xmlFileNameColorRules
            ' SQL table columns are added to the grid before the dialog opens on its root table.
            ' Refresh and settings backup then run whatever the dialog returned.
            Gallanex.Common.Classes.Activities.AddColumnsFromSQLTable(HostFramework, GridExTaskList, False)
            frm.ShowDialog(GridExTaskList.RootTable)
            RefreshCalendar()
            ' The backup has its own Try, so a failed backup is logged under its own label and
            ' does not hide that the rules were already applied.
            Try
                Gallanex.Common.Toolkit.Backup.BackupImpactSettings(HostFramework)
            Catch ex As Exception
                LogError.Write(ex, "SavePreferences:BackupImpactSettings")
            End Try
        Catch ex As Exception
            LogError.Write(ex, "ShowColorRules")
        End Try
    End Sub

    ''' <summary>
    ''' RetrieveFields runs before the form is built, and frmFilterFill is called only after the
    ''' form has both the grid and the schedule.
    ''' </summary>
    Private Sub OpenFilter()
        Try
            Schedule1.RetrieveFields()
            Dim frm As New frmFilterCalendar(HostApplication, HostFramework, Me)
            frm.Grid = GridExTaskList
            frm.Schedule = Schedule1
            frm.frmFilterFill()
            frm.ShowDialog()
            RefreshCalendar()
        Catch ex As Exception
            LogError.Write(ex, "OpenFilter")
        End Try
    End Sub

    Private Sub OpenFilterPanel()
        ' Each call flips the filter panel between open and closed.
        uiPanelFilters.Closed = Not uiPanelFilters.Closed
    End Sub

    Private Sub OpenSelectMultiples()
        Try
            Dim frm As New frmSelectMultiplesCVP
            ' ShowDialog is modal, so the refresh below runs after the choices are made in the
            ' form.
            frm.ShowDialog()
            RefreshCalendar()
        Catch ex As Exception
            LogError.Write(ex, "OpenSelectMultiples")
        End Try
    End Sub

    Private Sub OpenInvitationStatus(ByVal Activity As Act.Framework.Activities.Activity)
        Try
            Dim frm As New frmInvitationStatus(HostApplication, HostFramework, Activity)
            frm.ShowDialog()
        Catch ex As Exception
            LogError.Write(ex, "OpenInvitationStatus")
        End Try
    End Sub

    ''' <summary>
    ''' Acts on how many contacts the sub-entity has. With none, or a Nothing list, it shows the
    ''' same message. With one, it opens that contact. With more, it shows the host's contact list
    ''' view filled with them, but only when a host application is present.
    ''' </summary>
    Private Sub GotoContactSubEntity(ByVal SubEntity As CustomSubEntityGallanex)
        Try
            If SubEntity Is Nothing Then Exit Sub
            If Not SubEntity.GetContacts(Nothing) Is Nothing Then
                Select Case SubEntity.GetContacts(Nothing).Count
                    Case 0
                        MessageBox.Show("No contacts(s) attached.", "I-Calendar", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    Case 1
                        ACTAPPFunctions.ShowContact(HostApplication, SubEntity.GetContacts(Nothing)(0))
                    Case Else
                        If Not HostApplication Is Nothing Then
                            HostApplication.UIContactManager.ShowListView()
                            Gallanex.Common.Classes.Contacts.SetCurrentContactList(HostApplication, SubEntity.GetContacts(Nothing), New Act.UI.UILookupManager.SimpleContactQuery(Nothing, CType(4, Act.UI.UILookupManager.SimpleContactQuery.ContactQueryType)))
                        End If
                End Select
            Else
                MessageBox.Show("No contacts(s) attached.", "I-Calendar", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            End If
        Catch ex As Exception
            LogError.Write(ex, "GotoContactSubEntity")
        End Try
    End Sub

    Private Sub GotoContact(ByVal Activity As Act.Framework.Activities.Activity)
        Try
            Gallanex.Common.Classes.Activities.GotoActivityContact(HostApplication, HostFramework, Activity)
        Catch ex As Exception
            LogError.Write(ex, "GotoContact")
        End Try
    End Sub

    ''' <summary>
    ''' Only delegates to GotoContactSubEntity, which already logs its own errors, so this catch
    ''' rarely sees one.
    ''' </summary>
    Private Sub CreateLookupSubEntity(ByVal SubEntity As CustomSubEntityGallanex)
        Try
            GotoContactSubEntity(SubEntity)
        Catch ex As Exception
            LogError.Write(ex, "CreateLookupSubEntity:GotoContactSubEntity")
        End Try
    End Sub

    ''' <summary>
    ''' Collects the activity ids of the schedule's appointments, loads those activities, gathers
    ''' their contacts and shows them as the current contact list in the host's list view.
    ''' </summary>
    Private Sub CreateLookup()
        Dim guids() As Guid
        Dim index As Integer
        Dim activityList() As Act.Framework.Activities.Activity
        Dim lookupContacts As Act.Framework.Contacts.ContactList
        Try
            ' A VB array bound is the upper index, so Count appointments give Count + 1 slots,
            ' e.g. 3 appointments give indices 0 to 3. The last slot, and the slot of any skipped
            ' contact or sub-entity appointment, keeps the default Guid, because index moves on
            ' for every appointment.
            guids = New Guid(Schedule1.Appointments.Count) {}
            For Each appointment As ScheduleAppointment In Schedule1.Appointments
                ' Only appointments whose tag is neither a Contact nor a CustomSubEntityGallanex
                ' are read as activities. A tag of Nothing passes both tests; ActivityId then
                ' throws, and the catch below abandons the whole lookup.
                If Not TypeOf appointment.Tag Is Act.Framework.Contacts.Contact AndAlso Not TypeOf appointment.Tag Is CustomSubEntityGallanex Then
                    Dim appointmentActivity As Act.Framework.Activities.Activity = CType(appointment.Tag, Act.Framework.Activities.Activity)
                    guids(index) = appointmentActivity.ActivityId
                End If
                index += 1
            Next
            activityList = Gallanex.Common.Classes.Activities.GetActivitiesByGuids(HostFramework, guids, True)
            lookupContacts = Gallanex.Common.Classes.Activities.GetCurrentContactsFromActivityList(HostFramework, activityList)
            HostApplication.UIContactManager.ShowListView()
            Gallanex.Common.Classes.Contacts.SetCurrentContactList(HostApplication, lookupContacts)
        Catch ex As Exception
            LogError.Write(ex, "CreateLookup")
        End Try
    End Sub
End Class
