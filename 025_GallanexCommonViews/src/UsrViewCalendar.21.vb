' Holds the plugin command handlers of the calendar user control: each one opens a form or dialog,
' or hands the current appointment, activity or sub-entity to a shared helper, and then usually
' calls RefreshCalendar so the schedule picks up any change. They read shared state on the
' control: Schedule1 and its appointments, the two preference stores (Preferences and
' PreferencesCVP), the grid controls, the timeline and the host application and framework. Most
' handlers wrap their work in Try/Catch and pass failures to LogError with a tag, so a failed
' command is logged and never reaches the host. OpenAbout is also the fallback when project
' tracking has no project table configured.
Imports System
Imports System.IO
Imports System.Web
Imports System.Drawing.Printing
Imports System.Deployment.Application
Imports System.Data
Imports System.Data.SqlClient
Imports System.Globalization
Imports System.Environment
Imports gSharedLibrary

Imports Janus.Windows.GridEX
Imports Janus.Windows.Common
Imports Janus.Windows.ExplorerBar
Imports Janus.Windows.UI
Imports Janus.Windows.UI.CommandBars
Imports Janus.Windows.UI.Dock
Imports Janus.Windows.UI.StatusBar
Imports Janus.Windows.UI.Tab
Imports Janus.Windows.Ribbon
Imports Janus.Windows.Schedule
Imports Janus.Windows.TimeLine

Imports Act.Framework
Imports Act.Framework.Entities
Imports Act.Framework.Contacts
Imports Act.Framework.Activities
Imports Act.Framework.AppointmentSeries
Imports Act.Framework.Security
Imports Act.Framework.Config
Imports Act.Framework.ContactsCustom
Imports Act.Framework.CustomEntities
Imports Act.UI
Imports Act.UI.UIAppointmentManager
Imports Act.UI.UILookupManager
Imports Act.UI.UIActivityManager
Imports Act.UI.UIAppointmentSeriesManager
Imports Act.Shared.Collections


Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.CustomEntityGallanex
Imports Gallanex.Common.Classes.frmDesignerCal
Imports Gallanex.Common.Classes.Validation
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.GridEx.GridExFunctions
Imports Gallanex.Common.GridEx.ScheduleFunctions
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.Utilities.Computer

Imports Microsoft.Win32


Imports DevExpress.XtraCharts
Imports DevExpress.XtraPivotGrid

Partial Public Class UsrViewCalendar
    Inherits System.Windows.Forms.UserControl



#Region "PLUGIN: Group - Attach to Parent"


    ''' <summary>
    ''' Links the one selected appointment's activity to the default project table, but only if
    ''' activity tracking is switched on for the current database. The preference key starts with
    ''' the database name, so a database called "Sales" reads "Sales.ActivityTracking.Switch", and
    ''' only the exact text "TRUE" enables tracking.
    ''' </summary>
    Friend Sub AttachToProject()

        Try
            ' Zero selections and multi-selections are both rejected here, so index 0 below always
            ' refers to the only selected appointment.
            If Schedule1.SelectedAppointments.Count <> 1 Then
                MessageBox.Show("Please select a single appointment from the schedule.", "Gallanex.UI.Impact.Calendar.v5", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                If Preferences.GetValue(HostFramework.CurrentDatabase & ".ActivityTracking.Switch") = "TRUE" Then
                    If Not EntityManagerProject Is Nothing Then
                        ' Appointments whose Tag holds a contact, a sub-entity or any other
                        ' non-Activity object are skipped with no message.
                        If TypeOf Schedule1.SelectedAppointments(0).Tag Is Activity Then
                            Dim selectedActivity As Activity = Schedule1.SelectedAppointments(0).Tag
                            CustomSubEntityRelations.TrackActivityIntoProject(HostApplication,
                                                                              HostFramework,
                                                                              EntityDataMode,
                                                                              selectedActivity,
                                                                              EntityManagerProject,
                                                                              Preferences)
                        End If
                    Else
                        ' With no project entity manager, the user is told to choose a project
                        ' table, and the settings designer opens on its default tab.
                        MessageBox.Show("Please select a custom table as your default project table.", "Impact - Calendar View Plus", MessageBoxButtons.OK)
                        OpenAbout("")
                    End If 'EntityManagerProject is nothing
                End If 'tracking switch
                ' Runs whenever exactly one appointment was selected, even when tracking is off or
                ' nothing was attached.
                RefreshCalendar()
            End If 'appt count
        Catch ex As System.Exception
            LogError.Write(ex, "AttachToParent")
        End Try

    End Sub



    Private Sub OpenHelp()
        ' Don't call the 'Help" as this is locked down by IE security. Pdf security always seems to be open.
        System.Diagnostics.Process.Start("http://www.help-vendor.example/Help.aspx")
    End Sub

    ''' <summary>
    ''' Opens the suite's PDF help from the plugin folder under the application's startup path. If
    ''' the file is missing, the user is told and can browse for it, starting in that same folder.
    ''' </summary>
    Private Sub OpenHelpPDF()
        Dim FileNamePDF As String = System.Windows.Forms.Application.StartupPath & "\\Plugins\Gallanex Computing\Impact Suite.PDF"
        If System.IO.File.Exists(FileNamePDF) Then
            System.Diagnostics.Process.Start(FileNamePDF)
        Else
            Dim msg As String = "Help file named 'Gallanex.UI.Impact.v5.pdf' was not found." & vbNewLine & "Please locate it on the next window."
            Dim r As DialogResult = MessageBox.Show(msg, "Gallanex.UI.Impact.v5.chm", MessageBoxButtons.OK, MessageBoxIcon.Question)
            Dim fileOpen As New OpenFileDialog()
            fileOpen.DefaultExt = "pdf"
            fileOpen.InitialDirectory = System.Windows.Forms.Application.StartupPath & "\\Plugins\Gallanex Computing\"
            fileOpen.FileName = "Gallanex.UI.Impact.v5.pdf"
            fileOpen.Filter = "Help Files|*.PDF|All Files| *.*"
            fileOpen.Title = "Gallanex.UI.Impact.v5.pdf"
            ' Only a confirmed file choice is launched; cancelling the dialog does nothing more.
            If fileOpen.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                System.Diagnostics.Process.Start(fileOpen.FileName)
            End If ' dialog ok
        End If ' filenamepdf exists
    End Sub 'OpenHelpPDF



#End Region

#Region "PLUGIN: Group - Map it"
    ''' <summary>
    ''' Shows the map form for one activity. Show is non-modal, so the calendar stays usable while
    ''' the map is open.
    ''' </summary>
    Public Sub OpenMapit(ByVal Activity As Act.Framework.Activities.Activity)
        Try
            Dim frmMapit As New frmMapit(HostApplication, HostFramework, Activity)
            frmMapit.Show()
        Catch ex As System.Exception
            LogError.Write(ex, "OpenMapit")
        End Try
    End Sub
#End Region


#Region "PLUGIN: Group - Filters"
    Public Sub OpenFilters()
        Try
            MessageBox.Show("Not implemeneted yet")
        Catch ex As System.Exception
            LogError.Write(ex, "OpenFilters")
        End Try
    End Sub

#End Region


#Region "PLUGIN: Grid Columns"


    ''' <summary>
    ''' Lets the user choose the columns of the schedule's task grid. Unless the dialog is
    ''' cancelled, the grid layout is saved to the layout file in the preference folder and the
    ''' calendar is refreshed, so the column choice is kept.
    ''' </summary>
    Private Sub OpenColumnsForAppointments()

        Try


            'Make sure column fields are selected
            Dim frmSelectColumnsTaskList As New Gallanex.Common.GridEx.frmSelectColumnsTaskList(HostApplication, HostFramework, Me.usrGridExSchedule.GridEXTasks, EntityNameProject, PreferencesCVP)
            frmSelectColumnsTaskList.Text = "Select fields"
            Dim r As DialogResult
            r = frmSelectColumnsTaskList.ShowDialog()
            ' The dialog result was already captured in r, so the form can be disposed before the
            ' result is tested.
            frmSelectColumnsTaskList.Dispose()
            If r <> Windows.Forms.DialogResult.Cancel Then
                Gallanex.Common.GridEx.GridExFunctions.GridExSaveLayouts(PreferencesCVP.PreferenceFolder & PreferencesCVP.xmlFileNameCurrentLayoutSchedule, Me.usrGridExSchedule.GridEXTasks)
                RefreshCalendar()
            End If

        Catch ex As System.Exception
            LogError.Write(ex, "GridExShowFields")
        End Try

    End Sub

    ''' <summary>
    ''' Same column chooser as OpenColumnsForAppointments, but for GridExTaskList, and no layout is
    ''' written to a file; only a refresh follows a result other than Cancel.
    ''' </summary>
    Private Sub OpenColumns()

        Try


            'Make sure column fields are selected
            Dim frmSelectColumnsTaskList As New Gallanex.Common.GridEx.frmSelectColumnsTaskList(HostApplication, HostFramework, Me.GridExTaskList, EntityNameProject, PreferencesCVP)
            frmSelectColumnsTaskList.Text = "Select fields"
            Dim r As DialogResult
            r = frmSelectColumnsTaskList.ShowDialog()
            frmSelectColumnsTaskList.Dispose()
            If r <> Windows.Forms.DialogResult.Cancel Then
                RefreshCalendar()
            End If

        Catch ex As System.Exception
            LogError.Write(ex, "GridExShowFields")
        End Try

    End Sub


#End Region

#Region "PLUGIN: Resource Sets"

    ''' <summary>
    ''' Opens the resource set editor modally. The refresh runs whatever the dialog returns, and
    ''' this method has no Try/Catch, so an error here goes to the caller.
    ''' </summary>
    Private Sub OpenResourceSetBuilder()

        Dim resourceSets As New frmResourceSets(HostApplication, HostFramework, PreferencesCVP)
        resourceSets.ShowDialog()
        RefreshCalendar()
    End Sub


#End Region

#Region "PLUGIN: Export"


    ''' <summary>
    ''' Prints the current schedule through a print preview. Printing is refused up front unless the
    ''' host allows the list-view Excel export feature, and that same check decides who may print.
    ''' </summary>
    Public Sub OpenExportToExcel()
        Try
            If HostFramework.Features.IsAllowed(Act.Framework.Features.FeatureManager.DataExchange_ExportToExcel_ListViewsOnly) = False Then
                MessageBox.Show("You do not have privilages to export. Please contact you system administrator.", "Export", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If


            Dim DebugMode As Boolean = True
            If DebugMode Then
                'newer version for 2010,using the printing object in the schedule. 3/30/10
                Try
                    ' Copies the bundled calendar templates into the shared preference folder
                    ' before printing. A failure here is logged under its own tag and does not
                    ' stop the print preview.
                    Dim xSolutionFolder As String = String.Concat(System.Windows.Forms.Application.StartupPath, "\\Plugins\Gallanex Computing\CalendarTemplates\")
                    If FolderExists(xSolutionFolder) Then CopyDirectory(xSolutionFolder, PreferencesCVP.PreferenceFolderShared, False)
                Catch ex As Exception
                    LogError.Write(ex, "PopulateFormsTemplates")
                End Try

                ' Fonts default to Arial 9 and are replaced per setting only when the matching
                ' preference for the current view is non-empty; views not listed below keep the
                ' defaults.
                Dim FontName As String = "Arial"
                Dim FontSize As Integer = 9

                Select Case Schedule1.View
                    Case Janus.Windows.Schedule.ScheduleView.Day
                        If PreferencesCVP.GetValue("Schedule.PrintDayFont.Name") <> String.Empty Then FontName = PreferencesCVP.GetValue("Schedule.PrintDayFont.Name")
                        ' The size preference is stored as text and converted to Integer on
                        ' assignment, so a non-numeric value raises an error and is logged by the
                        ' outer Catch.
                        If PreferencesCVP.GetValue("Schedule.PrintDayFont.Size") <> String.Empty Then FontSize = PreferencesCVP.GetValue("Schedule.PrintDayFont.Size")

                    Case Janus.Windows.Schedule.ScheduleView.Week, Janus.Windows.Schedule.ScheduleView.WorkWeek
                        If PreferencesCVP.GetValue("Schedule.PrintWeekFont.Name") <> String.Empty Then FontName = PreferencesCVP.GetValue("Schedule.PrintWeekFont.Name")
                        If PreferencesCVP.GetValue("Schedule.PrintWeekFont.Size") <> String.Empty Then FontSize = PreferencesCVP.GetValue("Schedule.PrintWeekFont.Size")

                    Case Janus.Windows.Schedule.ScheduleView.Month
                        If PreferencesCVP.GetValue("Schedule.PrintMonthFont.Name") <> String.Empty Then FontName = PreferencesCVP.GetValue("Schedule.PrintMonthFont.Name")
                        If PreferencesCVP.GetValue("Schedule.PrintMonthFont.Size") <> String.Empty Then FontSize = PreferencesCVP.GetValue("Schedule.PrintMonthFont.Size")
                End Select

                Dim ShowTime As Boolean = True
                ' Time is shown unless the HideTime preference is exactly "TRUE".
                If PreferencesCVP.GetValue("Schedule.HideTime") = "TRUE" Then ShowTime = False

                Dim DescriptionFields As String = String.Empty
                ' Builds the print title's field list from the enabled rows of the Rules table.
                ' The separator is added only between entries, so enabled rows with Column2 values
                ' "Subject" and "Location" give "Subject ; Location".
                For Each r As DataRow In Me.odsAvailUsers.Tables("Rules").Rows
                    If r("isEnabled") = True Then DescriptionFields = DescriptionFields + IIf(DescriptionFields = String.Empty, "", " ; ") + r("Column2")
                Next

                ' Each work-week flag is True only when its preference reads exactly "TRUE".
                ' Printing starts at the schedule's current date range start, and the title is the
                ' database name followed by the field list.
                PrintPreview(
                    Me.HostApplication,
                    Schedule1,
                    PreferencesCVP.PreferenceFolderShared,
                    HostFramework.CurrentDatabase & " - " & DescriptionFields,
                    IIf(PreferencesCVP.GetValue("Schedule.WorkWeek.Monday") = "TRUE", True, False),
                    IIf(PreferencesCVP.GetValue("Schedule.WorkWeek.Tuesday") = "TRUE", True, False),
                    IIf(PreferencesCVP.GetValue("Schedule.WorkWeek.Wednesday") = "TRUE", True, False),
                    IIf(PreferencesCVP.GetValue("Schedule.WorkWeek.Thursday") = "TRUE", True, False),
                    IIf(PreferencesCVP.GetValue("Schedule.WorkWeek.Friday") = "TRUE", True, False),
                    IIf(PreferencesCVP.GetValue("Schedule.WorkWeek.Saturday") = "TRUE", True, False),
                    IIf(PreferencesCVP.GetValue("Schedule.WorkWeek.Sunday") = "TRUE", True, False),
                    Schedule1.DateRange.Start,
                    FontName,
                    FontSize,
                    ShowTime)


            Else

                Dim sFile = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\export.xls"
                ExportToExcelGridEXExporter(Me.GridExTaskList, sFile)

                'Code To Launch Excel
                If File.Exists(sFile) Then
                    'open excel
                    Dim oApp = CreateObject("Excel.Application")
                    oApp.Workbooks.Open(sFile)
                    oApp.Visible = True
                    oApp = Nothing
                End If
            End If


        Catch ex As System.Exception
            LogError.Write(ex, "OpenExportToExcel")
        End Try

    End Sub



#End Region

#Region "PLUGIN: Preferences"
    ''' <summary>
    ''' Opens the settings designer on the given tab. When the user confirms, selectors,
    ''' preferences, calendar and timeline are all reloaded so that the new settings take effect.
    ''' </summary>
    Sub OpenAbout(ByVal DefaultTabName As String)
        ' Preferences are saved first, so the designer reads the settings now in use.
        Try
            'Refresh Calendar Sources 
            SavePreferences()

            ' An empty schedule is rebound and refreshed before the designer opens.
            If Schedule1.Appointments.Count = 0 Then
                BindSelectorsAll()
                RefreshCalendar()
            End If


            ' In timeline mode the requested tab is ignored and the timeline tab is always shown.
            If ViewModeCurrent = UsrViewCalendar.ViewMode.Timeline Then
                DefaultTabName = "TabTimeLines"
            End If 'viewmodecurrent=timeline

            Dim timelinecontrol As Janus.Windows.TimeLine.TimeLine
            timelinecontrol = Nothing
            ' The designer gets the timeline control, or Nothing when no timeline exists.
            If Timeline IsNot Nothing Then
                timelinecontrol = Timeline.TimeLineControl
            End If

            Dim frmImportContacts As New frmDesignerCal(Me.HostApplication, HostFramework, PreferencesCVP, Preferences, PluginMode.Calendar, ApplicationMode.Calendar, timelinecontrol, DefaultTabName)
            If frmImportContacts.ShowDialog(HostApplication) = DialogResult.OK Then
                'Recalcuate schedule
                BindSelectorsAll()
                LoadPreferences(Me)
                RefreshCalendar()
                ' The timeline is refetched and then redrawn, so it shows data loaded under the
                ' new settings.
                If Not Timeline Is Nothing Then
                    Timeline.Refetch()

                    Timeline.Refresh()
                End If ' timeline is not nothing
                ' The cached sub-entity edit form is unbound, cleared and disposed, and the field
                ' is set to Nothing, so no reference to the disposed form remains.
                If Not frmSubEntityItemEditGallanex Is Nothing Then
                    frmSubEntityItemEditGallanex.UnBindControls()
                    frmSubEntityItemEditGallanex.ClearEntityBindingSource()
                    frmSubEntityItemEditGallanex.Dispose()
                    frmSubEntityItemEditGallanex = Nothing
                End If ' frmSubEntityItemEditGallanex Is Nothing
            End If
            ' The designer is disposed on every path that does not throw, whatever the dialog
            ' result.
            frmImportContacts.Dispose()
        Catch ex As System.Exception
            LogError.Write(ex, "OpenAbout")
        End Try


    End Sub


#End Region

#Region "PLUGIN: Rules and Filters"

    ''' <summary>
    ''' Opens the colour rules editor over GridExTaskList. Pass -1 for either row argument to use
    ''' the grid's own value, so OpenColorRules(-1, -1) takes GridExTaskList.Row and
    ''' GridExTaskList.FirstRow.
    ''' </summary>
    Public Sub OpenColorRules(ByVal CurrentRow As Integer, ByVal FirstRow As Integer)
        Try


            'Could add to current rules
            Dim frmRulesCVP As New frmRulesCVP(Me.HostFramework)
            ' The editor works directly on the control's rule array and rule data set, so the
            ' refresh after the dialog shows whatever the editor changed.
            frmRulesCVP.AryConditions = Me.AryColorRules
            frmRulesCVP.oGrid = Me.GridExTaskList
            If CurrentRow <> -1 Then frmRulesCVP.CurrentRow = CurrentRow Else frmRulesCVP.CurrentRow = Me.GridExTaskList.Row
            If FirstRow <> -1 Then frmRulesCVP.FirstRow = FirstRow Else frmRulesCVP.FirstRow = Me.GridExTaskList.FirstRow
            frmRulesCVP.oDataSetRule = Me.odsColorsRules
            frmRulesCVP.TableNameRule = PreferencesCVP.xmlFileNameColorRules
            frmRulesCVP.ShowDialog(Me.GridExTaskList.RootTable)
            RefreshCalendar()
        Catch ex As System.Exception
            LogError.Write(ex, "ShowColorRules")
        End Try
    End Sub
    ''' <summary>
    ''' Fields are retrieved on the schedule before the filter form is filled from the grid and the
    ''' schedule; once the modal form closes, the calendar refreshes.
    ''' </summary>
    Private Sub OpenFilter()
        Try
            Schedule1.RetrieveFields()

            Dim selector As New frmFilterCalendar(Me.HostApplication, HostFramework, Me)
            selector.Grid = Me.GridExTaskList
            selector.Schedule = Me.Schedule1
            selector.frmFilterFill()
            selector.ShowDialog()

            RefreshCalendar()
        Catch ex As System.Exception
            LogError.Write(ex, "OpenFilter")
        End Try
    End Sub

    ''' <summary>
    ''' Toggles the filter panel: an open panel closes, and a closed one opens.
    ''' </summary>
    Private Sub OpenFilterPanel()
        uiPanelFilters.Closed = Not uiPanelFilters.Closed
    End Sub

    Private Sub OpenSelectMultiples()
        Try

            Dim selector As New frmSelectMultiplesCVP
            ' The form opens modally, so the refresh below runs after the selection is made.
            selector.ShowDialog()
            RefreshCalendar()
        Catch ex As System.Exception
            LogError.Write(ex, "OpenSelectMultiples")
        End Try
    End Sub

#End Region

#Region "PLUGIN: Invitation Details"
    ''' <summary>
    ''' Shows the invitation status of one activity in a modal form; nothing is refreshed
    ''' afterwards.
    ''' </summary>
    Private Sub OpenInvitationStatus(ByVal Activity As Act.Framework.Activities.Activity)
        Try


            'Invitations
            Dim selector As New frmInvitationStatus((Me.HostApplication), HostFramework, Activity)
            selector.ShowDialog()

        Catch ex As System.Exception
            LogError.Write(ex, "OpenInvitationStatus")
        End Try
    End Sub
#End Region


#Region "Contact Details"

    ''' <summary>
    ''' Shows the contacts of a custom sub-entity. No contacts gives a message, one contact opens
    ''' that contact directly, and several replace the host's current contact list and show it as a
    ''' list view.
    ''' </summary>
    Private Sub GotoContactSubEntity(ByVal SubEntity As CustomSubEntityGallanex)
        Try
            ' A Nothing sub-entity is ignored with no message.
            If SubEntity Is Nothing Then Exit Sub
            If SubEntity.GetContacts() IsNot Nothing Then
                Select Case SubEntity.GetContacts.Count
                    Case 0
                        MessageBox.Show("No contacts(s) attached.", "Gallanex.UI.Impact.Calendar.v5", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Case 1
                        Gallanex.Common.Classes.ACTAPPFunctions.ShowContact(HostApplication, SubEntity.GetContacts()(0))
                    Case Else
                        ' With several contacts but no host application, nothing is shown.
                        If HostApplication IsNot Nothing Then
                            'display the current frameworks contacts using the application
                            'This will sort the contacts, and adjust the properties before displaying the lookup
                            HostApplication.UIContactManager.ShowListView()
                            HostApplication.ApplicationState.SetCurrentContactList(SubEntity.GetContacts(), New Act.UI.UILookupManager.SimpleContactQuery(Nothing, UILookupManager.SimpleContactQuery.ContactQueryType.CurrentList), False)
                        End If 'hostapplication is not nothing

                End Select
            Else

                MessageBox.Show("No contacts(s) attached.", "Gallanex.UI.Impact.Calendar.v5", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As System.Exception
            LogError.Write(ex, "GotoContactSubEntity")
        End Try
    End Sub
    ''' <summary>
    ''' Passes the activity to the shared helper that navigates to its contact; any failure is
    ''' logged under the GotoContact tag.
    ''' </summary>
    Private Sub GotoContact(ByVal Activity As Act.Framework.Activities.Activity)

        Try
            Gallanex.Common.Classes.Activities.GotoActivityContact(Me.HostApplication, HostFramework, Activity)

        Catch ex As System.Exception
            LogError.Write(ex, "GotoContact")
        End Try

    End Sub

#Region "Lookup"
    ''' <summary>
    ''' Delegates to GotoContactSubEntity and logs any failure under its own tag.
    ''' </summary>
    Private Sub CreateLookupSubEntity(ByVal SubEntity As CustomSubEntityGallanex)
        Try
            GotoContactSubEntity(SubEntity)
        Catch ex As System.Exception
            LogError.Write(ex, "CreateLookupSubEntity:GotoContactSubEntity")
        End Try
    End Sub

    ''' <summary>
    ''' Builds a contact lookup from the appointments on the schedule. Activity IDs are gathered,
    ''' loaded as activities, their contacts are collected, and that list becomes the host's current
    ''' contact list.
    ''' </summary>
    Private Sub CreateLookup()
        Try
            'this will read in the contacs from the current selected activities, the add them to the current list (contacts)
            Dim aryList(Schedule1.Appointments.Count) As System.Guid
            Dim activityContactList() As Act.Framework.Activities.Activity
            Dim selectedActivity As Act.Framework.Activities.Activity
            Dim index As Integer

            'Load array with selected items
            For Each appointment As Janus.Windows.Schedule.ScheduleAppointment In Schedule1.Appointments
                ' Contact, Google calendar event and sub-entity tags are skipped, and any other
                ' tag is treated as an Activity; a skipped appointment leaves its slot unassigned.
                If TypeOf appointment.Tag Is Act.Framework.Contacts.Contact Then
                ElseIf TypeOf appointment.Tag Is Google.GData.Calendar.EventEntry Then
                ElseIf TypeOf appointment.Tag Is CustomSubEntityGallanex Then
                Else
                    selectedActivity = appointment.Tag
                    aryList(index) = selectedActivity.ActivityId
                End If
                ' The index moves on for every appointment, including skipped ones, so each slot
                ' matches its appointment's position.
                index += 1
            Next appointment

            ' The whole array, unassigned slots included, is passed on to load the activities.
            activityContactList = Gallanex.Common.Classes.Activities.GetActivitiesByGuids(HostFramework, aryList, True)

            'Load the array list into a contact list object
            Dim contactlistNew As Act.Framework.Contacts.ContactList
            contactlistNew = Gallanex.Common.Classes.Activities.GetCurrentContactsFromActivityList(HostFramework, activityContactList)

            'display the current frameworks contacts using the application
            'This will sort the contacts, and adjust the properties before displaying the lookup
            HostApplication.UIContactManager.ShowListView()
            ' The contacts replace the host's current list as a simple current-list query, just as
            ' in the multi-contact case of GotoContactSubEntity.
            HostApplication.ApplicationState.SetCurrentContactList(contactlistNew, New Act.UI.UILookupManager.SimpleContactQuery(Nothing, UILookupManager.SimpleContactQuery.ContactQueryType.CurrentList), False)
        Catch ex As System.Exception
            LogError.Write(ex, "CreateLookup")
        End Try
    End Sub
#End Region

#End Region
 
End Class

 
