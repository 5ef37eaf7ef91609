' Command handlers for the calendar user control, covering two kinds of action: changing the group
' or project links of the activity behind the selected appointment, and opening the help, map,
' column, filter, color-rule, resource-set, print-preview and settings dialogs. Most handlers
' follow one shape: check the selection or a precondition, show a modal form built from
' HostApplication, HostFramework and the preference objects, then call RefreshCalendar so the
' schedule redraws. Activities reach the selection-based handlers through the Tag of the
' schedule's appointments. Those handlers first require exactly one selected appointment. Most
' methods catch their exceptions and write them through LogError with a label, so nothing is
' raised to the caller. PreferencesDIT is rebuilt in AttachToProject and then passed on by
' OpenAbout, while PreferencesCVP supplies folders, file names and print settings.
Imports Act.Framework
Imports Act.UI
Imports Gallanex.Common.Classes
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Utilities
Imports gfunctions
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports Janus.Windows.GridEX
Imports Gallanex.Common.DocEngine
Imports DevExpress.XtraPrinting
Imports Janus.Windows.Schedule
Imports DevExpress.LookAndFeel

Partial Public Class UsrViewCalendar
    Inherits System.Windows.Forms.UserControl

    'Declare the data sets.

    Private Sub AttachToGroups()
        ' Replaces or extends the group links of the activity behind the one selected appointment,
        ' using a group picker dialog for the groups and an added combo for the mode, then saves
        ' the activity and redraws the calendar.
        Try
            ' Exactly one appointment must be selected; zero or several stop here with a message,
            ' because every later step reads item 0.
            If Schedule1.SelectedAppointments.Count <> 1 Then
                MessageBox.Show("Please select a single appointment from the schedule.", _
                                "Gallanex.UI.Impact.Calendar.v4", _
                                MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Exit Sub
            End If

            Dim oPref As Preferences_Impact = Nothing
            ' Preferences are read here only for the display text of the group entity, which is
            ' used in the combo items and the warning.
            oPref = New Preferences_Impact(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Gallanex Impact V4\\" & "Gallanex.UI.Toolkit\", _
                                       HostFramework.SupplementalFileManager.Workgroup.Path.ToString)

            Dim oGroupListSelect As Act.Framework.Groups.GroupList
            ' The appointment's Tag holds the activity, and its current groups preselect the
            ' picker, so the dialog opens showing what is already attached.
            oGroupListSelect = Schedule1.SelectedAppointments.Item(0).Tag.GetGroups

            Dim frmG As New frmSelectGroupCompany(HostFramework, "Groups")
            frmG.SelectedGroups = oGroupListSelect
            frmG.SelectedEntityType = frmSelectGroupCompany.EntityType.Groups
            ' The mode combo is created in code and placed on the picker form. Index 0 means
            ' replace and index 1 means append, and the choice is read after the dialog closes.
            Dim cmb As New ComboBox
            cmb.DropDownStyle = ComboBoxStyle.DropDownList
            cmb.Items.Add("Replace " & oPref.GetValue("ACT.Entity.Group.Text") & " in selected rows")
            cmb.Items.Add("Append " & oPref.GetValue("ACT.Entity.Group.Text") & " to selected rows")

            frmG.Controls.Add(cmb)
            cmb.Location = New Point(95, 2)
            cmb.Size = New System.Drawing.Size(271, 21)
            ' Index 0 makes replace the default when the user leaves the combo alone.
            cmb.SelectedIndex = 0

            If frmG.ShowDialog = DialogResult.OK Then

                ' An empty selection is refused, so replace mode can never clear every group
                ' through this dialog.
                If frmG.SelectedGroups.Count = 0 Then

                    MessageBox.Show("You must select at least one " & oPref.GetValue("ACT.Entity.Group.Text") & ".", _
                                    "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)

                    Exit Sub

                End If
                ' The current cursor is kept so it can be restored once the activity has been
                ' saved.
                Dim oCursor As Cursor
                oCursor = Cursor.Current
                Cursor.Current = Cursors.WaitCursor

                ' Only activity tags are changed; any other tag skips the update but still
                ' refreshes the calendar.
                If TypeOf Schedule1.SelectedAppointments.Item(0).Tag Is Act.Framework.Activities.Activity Then

                    Dim oActivity As Act.Framework.Activities.Activity = Nothing
                    oActivity = Schedule1.SelectedAppointments.Item(0).Tag
                    If Not oActivity Is Nothing Then
                        If cmb.SelectedIndex = 0 Then
                            ' Replace mode passes the picked list straight to the activity,
                            ' dropping any group that was not picked.
                            oActivity.SetGroups(frmG.SelectedGroups)
                        Else
                            ' Count the existing and the selected groups.
                            Dim cTo As Integer = 0
                            ' The array holds the existing IDs plus the selected IDs. For example,
                            ' 2 existing and 3 picked give cTo = 5 and indices 0 to 4. A group
                            ' that is both attached and picked appears twice.
                            cTo = oActivity.GetGroups.Count + frmG.SelectedGroups.Count
                            ' Create the list of group IDs.
                            Dim oIDs(cTo - 1) As System.Guid

                            ' One running index fills the array in two passes, existing groups
                            ' first and then picked ones, so i ends equal to cTo.
                            Dim i As Integer = 0
                            For Each oG As Act.Framework.Groups.Group In oActivity.GetGroups
                                oIDs(i) = oG.ID
                                i = i + 1
                            Next
                            For Each oG As Act.Framework.Groups.Group In frmG.SelectedGroups
                                oIDs(i) = oG.ID
                                i = i + 1
                            Next

                            Dim oGroups As Global.Act.Framework.Groups.GroupList
                            ' The combined IDs are turned back into a GroupList through the
                            ' framework, so SetGroups gets the same list type as in replace mode.
                            oGroups = HostFramework.Groups.GetGroupsByID(Nothing, oIDs)
                            oActivity.SetGroups(oGroups)
                        End If
                        ' Update writes the changed group links to the database in either mode.
                        oActivity.Update()
                    End If
                End If
                Cursor.Current = oCursor
                Me.RefreshCalendar()
            End If

        Catch ex As System.Exception
            LogError.Write(ex, "AttachToGroups")
        End Try

    End Sub

    ''' <summary>
    ''' Removes the project relation of the activity behind the single selected appointment after a
    ''' yes/no confirmation, through CustomSubEntityRelations in individual-user edit mode.
    ''' </summary>
    Friend Sub AttachToProjectUnattach()
        Try
            If Schedule1.SelectedAppointments.Count <> 1 Then
                MessageBox.Show("Please select a single appointment from the schedule.", _
                                "Gallanex.UI.Impact.Calendar.v4", _
                                MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Exit Sub
            End If

            ' Without a project entity manager there is no project table, so the user is told to
            ' choose one and the settings dialog opens instead.
            If Not EntityManagerProject Is Nothing Then
                If TypeOf Schedule1.SelectedAppointments.Item(0).Tag Is Act.Framework.Activities.Activity Then
                    Dim oActivity As Act.Framework.Activities.Activity = Nothing
                    oActivity = Schedule1.SelectedAppointments.Item(0).Tag
                    ' Answering No leaves the relation in place, but the calendar is still
                    ' refreshed below.
                    If MessageBox.Show("Unattach this activity?", _
                                "Gallanex.UI.Impact.Calendar.v4", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = _
                                Windows.Forms.DialogResult.Yes Then
                        If TypeOf Schedule1.SelectedAppointments.Item(0).Tag Is Act.Framework.Activities.Activity Then CustomSubEntityRelations.DeleteRelationRow(HostFramework, GallanexEnumorators.EntityDataMode.Edit_Individual_User, oActivity)
                    End If
                End If
            Else
                MessageBox.Show("Please select a custom table as your default project table.", "Impact - Calendar View Plus", MessageBoxButtons.OK)
                Me.OpenAbout("")
            End If
            Me.RefreshCalendar()

        Catch ex As System.Exception
            LogError.Write(ex, "AttachToParent")
        End Try

    End Sub


    ''' <summary>
    ''' Links the activity behind the single selected appointment into the default project by
    ''' handing it, the project entity manager and fresh preferences to TrackActivityIntoProject.
    ''' </summary>
    Friend Sub AttachToProject()
        Try
            If Schedule1.SelectedAppointments.Count <> 1 Then
                MessageBox.Show("Please select a single appointment from the schedule.", _
                                "Gallanex.UI.Impact.Calendar.v4", _
                                MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Exit Sub
            End If

            If Not EntityManagerProject Is Nothing Then

                If TypeOf Schedule1.SelectedAppointments.Item(0).Tag Is Act.Framework.Activities.Activity Then
                    ' PreferencesDIT is a field, so rebuilding it here also changes the
                    ' preferences that OpenAbout later passes to the settings dialog.
                    PreferencesDIT = New Preferences_Impact(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Gallanex Impact V4\\" & "Gallanex.UI.Toolkit\", _
                                                           HostFramework.SupplementalFileManager.Workgroup.Path.ToString)
                    Dim oActivity As Act.Framework.Activities.Activity = Nothing
                    oActivity = Schedule1.SelectedAppointments.Item(0).Tag


                    CustomSubEntityRelations.TrackActivityIntoProject(HostApplication, HostFramework, EntityDataMode, oActivity, _
                                                                      EntityManagerProject, PreferencesDIT)
                End If
            Else
                ' Same fallback as the unattach path: the settings dialog opens with no preferred
                ' tab.
                MessageBox.Show("Please select a custom table as your default project table.", "Impact - Calendar View Plus", MessageBoxButtons.OK)
                Me.OpenAbout("")
            End If
            Me.RefreshCalendar()

        Catch ex As System.Exception
            LogError.Write(ex, "AttachToParent")
        End Try

    End Sub


    Private Sub OpenHelp()
        System.Diagnostics.Process.Start("http://www.vendor.example/Help.aspx")
    End Sub

    ''' <summary>
    ''' Opens the bundled PDF from the plugin folder under the startup path with the shell's default
    ''' handler. If the file is missing, the user is asked to locate one by hand, and only an OK
    ''' result starts the chosen file.
    ''' </summary>
    Private Sub OpenHelpPDF()
        ' Open PDF
        Dim fileHelp As String = System.Windows.Forms.Application.StartupPath & "\Plugins\Gallanex Computing\" & "\" & "Impact Suite.PDF"
        If IO.File.Exists(fileHelp) Then
            System.Diagnostics.Process.Start(fileHelp)
        Else
            Dim msg As String = "Help file named 'Gallanex.UI.Impact.v4.pdf' was not found." & vbNewLine
            msg &= "Please locate it on the next window."
            MessageBox.Show(msg, "Gallanex.UI.Impact.v4.chm", MessageBoxButtons.OK, MessageBoxIcon.Question)
            Dim dlg As New OpenFileDialog
            dlg.DefaultExt = "pdf"
            dlg.InitialDirectory = Application.StartupPath & "\Plugins\Gallanex Computing\" & "\"
            dlg.FileName = "Gallanex.UI.Impact.v4.pdf"
            dlg.Filter = "Help Files|*.PDF|All Files| *.*"
            dlg.Title = "Gallanex.UI.Impact.v4.pdf"
            If dlg.ShowDialog(Me) = DialogResult.OK Then
                System.Diagnostics.Process.Start(dlg.FileName)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows the map form modally for the given activity; errors from building or showing it are
    ''' logged.
    ''' </summary>
    Public Sub OpenMapit(ByVal Activity As Act.Framework.Activities.Activity)
        Try
            Dim frm As New frmMapit(HostApplication, HostFramework, Activity)
            frm.ShowDialog()

        Catch ex As System.Exception
            LogError.Write(ex, "OpenMapit")
        End Try
    End Sub

    Public Sub OpenFilters()
        Try
            MessageBox.Show("Not implemeneted yet")
        Catch ex As System.Exception
            LogError.Write(ex, "OpenFilters")
        End Try
    End Sub

    ''' <summary>
    ''' Lets the user pick columns for the schedule grid. Unless the dialog returns Cancel, it saves
    ''' that grid's layout to the current schedule layout file in the preference folder and then
    ''' refreshes.
    ''' </summary>
    Private Sub OpenColumnsForAppointments()
        Try
            Dim frm As New frmSelectColumnsTaskList(HostApplication, HostFramework, usrGridExSchedule.GridEXTasks, EntityNameProject, PreferencesCVP)
            frm.Text = "Select fields"
            ' Any result other than Cancel counts as accepted, including OK and None.
            If Not frm.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                GridExFunctions.GridExSaveLayouts(PreferencesCVP.PreferenceFolder & _
                                                  PreferencesCVP.xmlFileNameCurrentLayoutSchedule, _
                                                  Me.usrGridExSchedule.GridEXTasks)
                RefreshCalendar()

            End If
            ' Disposal is explicit because a form shown with ShowDialog is only hidden when it
            ' closes.
            frm.Dispose()
        Catch ex As System.Exception
            LogError.Write(ex, "GridExShowFields")
        End Try
    End Sub

    ''' <summary>
    ''' Same column picker, but for the task list grid and without saving a layout file.
    ''' </summary>
    Private Sub OpenColumns()
        Try
            Dim frm As New frmSelectColumnsTaskList(HostApplication, HostFramework, GridExTaskList, EntityNameProject, PreferencesCVP)
            frm.Text = "Select fields"
            If Not frm.ShowDialog() = Windows.Forms.DialogResult.Cancel Then

                RefreshCalendar()

            End If
            frm.Dispose()
        Catch ex As System.Exception
            LogError.Write(ex, "GridExShowFields")
        End Try
    End Sub

    Private Sub OpenResourceSetBuilder()
        ' The calendar is refreshed after the resource set editor closes, whatever its result.
        Dim frm As New frmResourceSets(HostApplication, HostFramework, PreferencesCVP)
        frm.ShowDialog()
        Me.RefreshCalendar()
    End Sub

    ''' <summary>
    ''' Opens a print preview of the schedule after a feature check. Fonts, time display, work-week
    ''' days and the title all come from PreferencesCVP and the enabled rules.
    ''' </summary>
    Public Sub OpenExportToExcel()
        Try
            'Export to Excel
            If Not HostFramework.Features.IsAllowed(Act.Framework.Features.FeatureManager.DataExchange_ExportToExcel_ListViewsOnly) Then
                MessageBox.Show("You do not have privilages to export. Please contact you system administrator.", "Export", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            ' Copying the shipped calendar templates into the shared preference folder is best
            ' effort: a failure is logged under its own label and the preview still runs.
            Try
                Dim SourceNewFolders As String = Application.StartupPath & "\Plugins\Gallanex Computing\" & "\" & "CalendarTemplates\"
                If Computer.FolderExists(SourceNewFolders) Then

                    Computer.CopyDirectory(SourceNewFolders, PreferencesCVP.PreferenceFolderShared, False)
                End If
            Catch ex As Exception
                LogError.Write(ex, "PopulateFormsTemplates")
            End Try

            ' Arial 9 is the fallback. Day view reads the day pair, both week views read the week
            ' pair, and month view reads the month pair, while other views keep the fallback. An
            ' empty value also keeps it, so month view with size 11 and no name prints in Arial
            ' 11.
            Dim printFont As String = "Arial"
            Dim printFontSize As Integer = 9
            Select Case Schedule1.View
                Case ScheduleView.DayView
                    If PreferencesCVP.GetValue("Schedule.PrintDayFont.Name") <> String.Empty Then printFont = CStr(PreferencesCVP.GetValue("Schedule.PrintDayFont.Name"))
                    If PreferencesCVP.GetValue("Schedule.PrintDayFont.Size") <> String.Empty Then printFontSize = CInt(PreferencesCVP.GetValue("Schedule.PrintDayFont.Size"))
                Case ScheduleView.WorkWeek, ScheduleView.WeekView
                    If PreferencesCVP.GetValue("Schedule.PrintWeekFont.Name") <> String.Empty Then printFont = CStr(PreferencesCVP.GetValue("Schedule.PrintWeekFont.Name"))
                    If PreferencesCVP.GetValue("Schedule.PrintWeekFont.Size") <> String.Empty Then printFontSize = CInt(PreferencesCVP.GetValue("Schedule.PrintWeekFont.Size"))
                Case ScheduleView.MonthView
                    If PreferencesCVP.GetValue("Schedule.PrintMonthFont.Name") <> String.Empty Then printFont = CStr(PreferencesCVP.GetValue("Schedule.PrintMonthFont.Name"))
                    If PreferencesCVP.GetValue("Schedule.PrintMonthFont.Size") <> String.Empty Then printFontSize = CInt(PreferencesCVP.GetValue("Schedule.PrintMonthFont.Size"))
            End Select

            Dim printTime As Boolean = True
            ' Only the exact value TRUE hides times; any other or empty value prints them.
            If PreferencesCVP.GetValue("Schedule.HideTime") = "TRUE" Then printTime = False

            Dim ColDescription As String = String.Empty
            ' The title suffix joins the Column2 text of every enabled Rules row with " ; ".
            ' Enabled rows A and B give "A ; B", and with no enabled rule the title is just the
            ' database name followed by " - ".
            For Each oRow As DataRow In odsAvailUsers.Tables("Rules").Rows
                If oRow.Item("isEnabled") = True Then ColDescription = ColDescription + IIf(ColDescription = String.Empty, "", " ; ") + oRow.Item("Column2")
            Next

            ' Each work-week flag is true only when its preference equals TRUE, and the preview
            ' starts at the first date of the schedule's current range.
            ScheduleFunctions.PrintPreview(HostApplication, Schedule1, PreferencesCVP.PreferenceFolderShared, _
                                           HostFramework.CurrentDatabase & " - " & ColDescription, _
                                           IIf(PreferencesCVP.GetValue("Schedule.WorkWeek.Monday") = "TRUE", True, False), _
                                           IIf(PreferencesCVP.GetValue("Schedule.WorkWeek.Tuesday") = "TRUE", True, False), _
                                           IIf(PreferencesCVP.GetValue("Schedule.WorkWeek.Wednesday") = "TRUE", True, False), _
                                           IIf(PreferencesCVP.GetValue("Schedule.WorkWeek.Thursday") = "TRUE", True, False), _
                                           IIf(PreferencesCVP.GetValue("Schedule.WorkWeek.Friday") = "TRUE", True, False), _
                                           IIf(PreferencesCVP.GetValue("Schedule.WorkWeek.Saturday") = "TRUE", True, False), _
                                           IIf(PreferencesCVP.GetValue("Schedule.WorkWeek.Sunday") = "TRUE", True, False), _
                                           Schedule1.DateRange.Start, _
                                           printFont, _
                                           printFontSize, _
                                           printTime)

        Catch ex As System.Exception
            LogError.Write(ex, "OpenExportToExcel")
        End Try

    End Sub

    ''' <summary>
    ''' Preferences are saved first so the settings dialog reads the current state. On OK, the
    ''' selectors, the preferences and the calendar are reloaded from what the dialog wrote.
    ''' </summary>
    Public Sub OpenAbout(ByVal DefaultTabName As String)
        Try
            SavePreferences()

            ' An empty schedule is bound and filled before the dialog opens.
            If Schedule1.Appointments.Count = 0 Then
                Me.BindSelectorsAll()
                Me.RefreshCalendar()
            End If

            ' In timeline mode the requested tab is replaced by the timeline tab.
            If ViewModeCurrent = UsrViewCalendar.ViewMode.Timeline Then DefaultTabName = "TabTimeLine"

            Dim frmT As New frmAboutCalendar(HostApplication, HostFramework, GallanexEnumorators.PluginMode.CalendarViewPlus, Me.oDSSubEntities, _
                                             GallanexEnumorators.ProductMode.Licensed, GallanexEnumorators.ApplicationMode.ActPlugin, _
                                             String.Empty, String.Empty, PreferencesDIT, PreferencesCVP, Nothing)

            If frmT.ShowDialog(HostApplication) = DialogResult.OK Then
                Me.BindSelectorsAll()
                LoadPreferences(Me)
                RefreshCalendar()
            End If

        Catch ex As System.Exception
            LogError.Write(ex, "OpenAbout")
        End Try
    End Sub


    ''' <summary>
    ''' Opens the color rule editor over AryColorRules and the rules data set. Either position set
    ''' to -1 falls back to the task grid, so (-1, -1) uses GridExTaskList.Row and FirstRow, while
    ''' (5, 0) uses row 5 and first row 0.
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
            frm.ShowDialog(GridExTaskList.RootTable)
            Me.RefreshCalendar()

        Catch ex As System.Exception
            LogError.Write(ex, "ShowColorRules")
        End Try
    End Sub

    Private Sub OpenFilter()
        Try
            ' Schedule fields are retrieved before the filter form is built, and frmFilterFill
            ' runs before ShowDialog so the form opens already filled.
            Me.Schedule1.RetrieveFields()
            Dim frm As New frmFilterCalendar(HostApplication, HostFramework, Me)
            frm.Grid = GridExTaskList
            frm.Schedule = Schedule1

            frm.frmFilterFill()
            frm.ShowDialog()
            Me.RefreshCalendar()
        Catch ex As System.Exception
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
            ' Show is modeless, so RefreshCalendar runs as soon as the form appears, not after it
            ' closes.
            frm.Show()
            Me.RefreshCalendar()
        Catch ex As System.Exception
            LogError.Write(ex, "OpenSelectMultiples")
        End Try
    End Sub

    Private Sub OpenInvitationStatus(ByVal Activity As Act.Framework.Activities.Activity)
        Try
            Dim frm As New frmInvitationStatus(HostApplication, HostFramework, Activity)
            frm.ShowDialog()
        Catch ex As System.Exception
            LogError.Write(ex, "OpenInvitationStatus")
        End Try
    End Sub

    ''' <summary>
    ''' Shows the contacts linked to a sub-entity. With none the user gets a message, one opens that
    ''' contact, and several become the host's current contact list shown in list view.
    ''' </summary>
    Private Sub GotoContactSubEntity(ByVal SubEntity As CustomSubEntityGallanex)
        Try
            ' A missing sub-entity exits with no message.
            If SubEntity Is Nothing Then Exit Sub
            If Not SubEntity.GetContacts(Nothing) Is Nothing Then
                Select Case SubEntity.GetContacts(Nothing).Count
                    Case 0
                        MessageBox.Show("No contacts(s) attached.", _
                                        "Gallanex.UI.Impact.Calendar.v4", _
                                        MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    Case 1
                        ACTAPPFunctions.ShowContact(HostApplication, SubEntity.GetContacts(Nothing).Item(0))
                    Case Else

                        ' With several contacts and no host application, nothing is shown.
                        If Not HostApplication Is Nothing Then
                            HostApplication.ApplicationState.SetCurrentContactList(
                                    SubEntity.GetContacts(Nothing), _
                                    New Act.UI.UILookupManager.SimpleContactQuery(
                                    Nothing, Act.UI.UILookupManager.SimpleContactQuery.ContactQueryType.AllContacts), _
                                    False)
                            HostApplication.UIContactManager.ShowListView()
                        End If
                End Select

            Else
                MessageBox.Show("No contacts(s) attached.", _
                                 "Gallanex.UI.Impact.Calendar.v4", _
                                 MessageBoxButtons.OK, MessageBoxIcon.Asterisk)

            End If
        Catch ex As System.Exception
            LogError.Write(ex, "GotoContactSubEntity")
        End Try

    End Sub


    Private Sub GotoContact(ByVal Activity As Act.Framework.Activities.Activity)
        Try
            ' Delegates to the shared activity helper for the activity's contact; errors are
            ' logged, not raised.
            Gallanex.Common.Classes.Activities.GotoActivityContact(HostFramework, Activity)

        Catch ex As System.Exception
            LogError.Write(ex, "GotoContact")
        End Try
    End Sub

End Class
