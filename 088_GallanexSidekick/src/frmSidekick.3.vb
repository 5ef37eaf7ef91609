' Runs part of the main sidekick window. A timer polls the host framework for alarmed activities
' and shows the ones whose lead time has arrived in a modal alarms dialog. After logon, the
' preference objects are rebuilt and handed to the contact list view. SetViewMode swaps what
' pnlViewContainer shows: each view control is built on first request and only brought to front on
' later requests. Custom table views share one container, keyed by view URN, which the show, hide
' and active-view helpers all walk. A database picker adds chosen file paths to a list box without
' duplicates and saves the list after each change.
Imports System.Data.SqlClient
Imports Gallanex.Impact.Constants
Imports Gallanex.Common.Security
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.Computer
Imports Gallanex.Common.ImportEngine.Classes
Imports Gallanex.Common.ImportEngine.Classes.Push
Imports Gallanex.Common.Classes
Imports Act.Framework
Imports Act.Framework.Groups
Imports Act.Framework.Links
Imports Act.Framework.Enums
Imports Act.Framework.Companies
Imports Act.Framework.Opportunities
Imports Act.Framework.Contacts
Imports Gallanex.Common.Reports
Imports Gallanex.Common.Views
Imports System.Threading
Imports System.Reflection
Imports System.IO
Imports Act.UI
Imports DevComponents.DotNetBar

Partial Public Class frmSidekick
    Inherits System.Windows.Forms.Form

#Region "Events"

    Private Sub tmrAlarm_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrAlarm.Tick
        Try
            ' The timer is switched off first so another tick cannot start while the modal alarms
            ' dialog below is open. Nothing in this handler switches it back on, including the
            ' error path.
            tmrAlarm.Enabled = False
            If Me.HostFramework.IsLoggedOn Then
                Dim oActivities As Act.Framework.Activities.ActivityList = Me.HostFramework.Activities.GetAlarmedActivities

                ' The array is sized to the full alarmed count. With zero activities it is an
                ' empty array. Only the first i slots get filled, and later slots keep the default
                ' Guid value.
                Dim guids(oActivities.Count - 1) As Guid
                Dim i As Integer
                For Each o As Act.Framework.Activities.Activity In oActivities

                    Dim time As DateTime = o.OccurTime
                    ' An activity is due once the current time reaches its occur time minus its
                    ' lead minutes. For example, an activity at 10:00 with 15 lead minutes
                    ' qualifies from 9:45 on. Activities already past their time also qualify.
                    If time.AddMinutes(-o.LeadMinutes) <= DateTime.Now Then
                        guids(i) = o.ActivityId
                        i = i + 1
                    End If


                Next
                ' The dialog opens only when at least one activity passed the lead-time test.
                If i > 0 Then
                    'Show the alarms window
                    Dim oActivityList As Act.Framework.Activities.ActivityList = Nothing
                    oActivityList = Gallanex.Common.Classes.Activities.GetActivityListByGuids(Me.HostFramework, guids, False)
                    ' Calendar preferences come from a per-user folder under My Documents, plus
                    ' the workgroup path and current database name. This gives the dialog the same
                    ' preference scope as the calendar view.
                    Dim oPref As New Preferences_Calendar(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Gallanex Impact V4\" & _
                      "\Gallanex.Views.Calendar\", Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString, Me.HostFramework.CurrentDatabase.ToString)
                    Dim oFrm As New Gallanex.Common.Views.frmActivityAlarms(Nothing, Me.HostFramework, oActivityList, Nothing, oPref)
                    ' ShowDialog blocks this handler until the user closes the alarms window.
                    ' Forms shown modally are not disposed on close, so Dispose is called
                    ' explicitly.
                    oFrm.ShowDialog()
                    oFrm.Dispose()
                End If
            End If
        Catch ex As Exception
            ' Errors are logged and swallowed, so a failure leaves the timer disabled.
            LogError.Write(ex, "")
        End Try
    End Sub

#End Region


#Region "Preferences"

    Private Sub LoadPreferences()
        Try
            'Refresh all preferences
            If Me.HostFramework.IsLoggedOn Then
                ' Both preference objects are rebuilt only while logged on. When logged off, the
                ' existing instances are kept and still passed to the contact list below.
                PreferencesStandAlone = New Preferences_StandAlone(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Gallanex Impact V4\" & _
                "\Gallanex.UI.StandAlone\")

                PreferencesDIT = New Preferences_Impact(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Gallanex Impact V4\" & _
                "\Gallanex.UI.Toolkit\", Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString)
                PreferencesDIT.CurrentDatabaseName = HostFramework.CurrentDatabase

                ' The sub-entity dataset is loaded from the preferences here and later given to
                ' the reports view when it is first created. UpdateNavigationBar runs only after
                ' this dataset has been assigned.
                oDSSubEntities = PreferencesDIT.GetSubEntitiesDataSet(Me.HostFramework)
                UpdateNavigationBar()

            End If

            'Tell all child controls to re-initialise
            If usrViewContactList IsNot Nothing Then
                ' Network preferences are handed over before the control's own LoadPreferences
                ' call, keeping that order. The contact list is the only view re-initialised here.
                usrViewContactList.LoadPreferencesNetwork(PreferencesDIT)
                usrViewContactList.LoadPreferences()
            End If

        Catch ex As Exception
            LogError.Write(ex, "LoadPreferences")
        End Try
    End Sub


    Private Sub SavePreferences()
        Try
        Catch ex As Exception
            LogError.Write(ex, "SavePreferences")
        End Try
    End Sub

#End Region
    

#Region "Views"

#Region "Set View Mode"
    'Routine to set/swap views
    Friend Sub SetViewMode(ByVal ViewValue As ViewMode, ByVal entityname As String)
        Try
            If Not Me.HostFramework.IsLoggedOn Then
            End If

            'Set current view 
            CurrentViewMode = ViewValue
            'when ViewValue = custom then we need the table name
            CurrentEntityName = entityname


            ' Each branch selects its navigator panel and then does one of two things. On first
            ' use it constructs the view, adds it to pnlViewContainer, names and docks it, brings
            ' it to front and loads its data. If the view already exists it only brings it to
            ' front, so later switches do not reload data, except for reports.
            Select Case ViewValue

                Case ViewMode.Home
                    uipNavigator.SelectedPanel = uiPanelHome

                Case ViewMode.Reports
                    uipNavigator.SelectedPanel = uiPanelReports

                    If usrViewReports Is Nothing Then
                        ' The product mode is converted by name from one enum to another through
                        ' Enum.Parse, so both enums must share the member name or this throws and
                        ' is logged.
                        usrViewReports = New Gallanex.Common.DocEngine.usrViewReports(Nothing, Me.HostFramework, Nothing, oDSSubEntities, True, [Enum].Parse(GetType(GallanexEnumorators.ProductMode), ProductMode.ToString))
                        usrViewReports.Dock = DockStyle.Fill
                        pnlViewContainer.Controls.Add(usrViewReports)
                        usrViewReports.Visible = True
                        usrViewReports.Name = "usrViewReports"
                        usrViewReports.Dock = DockStyle.Fill
                        usrViewReports.BringToFront()

                    Else
                        usrViewReports.BringToFront()
                        ' On later visits DoEvents lets the reports view repaint in front before
                        ' its grid is refreshed.
                        Application.DoEvents()
                        usrViewReports.RefreshReportsGrid(False)
                    End If
                Case ViewMode.Notes
                    uipNavigator.SelectedPanel = uiPanelNotes
                    If usrViewNotes Is Nothing Then
                        ' Notes use the generic list over the note table and are passed
                        ' XMLContactFile where most other generic views pass an empty string.
                        usrViewNotes = New usrViewGeneric(Me.HostApplication, Me.HostFramework, GallanexEnumorators.EntityViewMode.Lookup, GallanexEnums.EntityTabMode.None, _
                        GallanexEnumorators.HostApplicationType.SideKick, Common.Classes.ACTData.ACTTableName.Note, _
                            "Note", PreferencesDIT, True, XMLContactFile, DisconnectedDatabaseName, String.Empty)
                        usrViewNotes.Dock = DockStyle.Fill
                        pnlViewContainer.Controls.Add(usrViewNotes)
                        usrViewNotes.Visible = True
                        usrViewNotes.Name = "usrViewNotes"
                        usrViewNotes.Dock = DockStyle.Fill
                        usrViewNotes.BringToFront()
                        usrViewNotes.RefreshList(True)
                    Else
                        usrViewNotes.BringToFront()
                    End If
                Case ViewMode.Histories
                    uipNavigator.SelectedPanel = uiPanelHistories
                    If usrViewHistories Is Nothing Then
                        ' Histories use the same generic list construction, over the history
                        ' table.
                        usrViewHistories = New usrViewGeneric(Me.HostApplication, Me.HostFramework, GallanexEnumorators.EntityViewMode.Lookup, GallanexEnums.EntityTabMode.None, _
                        GallanexEnumorators.HostApplicationType.SideKick, Common.Classes.ACTData.ACTTableName.History, _
                    "History", PreferencesDIT, True, "", DisconnectedDatabaseName, String.Empty)
                        usrViewHistories.Dock = DockStyle.Fill
                        pnlViewContainer.Controls.Add(usrViewHistories)
                        usrViewHistories.Visible = True
                        usrViewHistories.Name = "usrViewHistory"
                        usrViewHistories.Dock = DockStyle.Fill
                        usrViewHistories.BringToFront()
                        usrViewHistories.RefreshList(True)
                    Else
                        usrViewHistories.BringToFront()
                    End If

                Case ViewMode.Calendar
                    uipNavigator.SelectedPanel = uiPanelCalendar
                    If UsrViewCalendar Is Nothing Then
                        ' The calendar is first built in month schedule mode. The entity name
                        ' argument then picks the layout below.
                        UsrViewCalendar = New UsrViewCalendar(Me.HostApplication, Me.HostFramework, GallanexEnums.EntityViewMode.Standalone, GallanexEnums.EntityTabMode.None, _
                            UsrViewCalendar.ScheduleMode.MonthView)
                        pnlViewContainer.Controls.Add(UsrViewCalendar)
                        UsrViewCalendar.Visible = True
                        UsrViewCalendar.Name = "UsrViewCalendar"
                        UsrViewCalendar.Dock = DockStyle.Fill
                        UsrViewCalendar.BringToFront()
                        UsrViewCalendar.RefreshCalendar()
                    Else
                        UsrViewCalendar.BringToFront()
                    End If
                    'Switch between Calendar and Timeline by setting up the view mode
                    If entityname.ToUpper = "TIMELINE" Then
                        ' Here the entity name doubles as a sub-mode selector. "TIMELINE" in any
                        ' case picks the timeline, and anything else picks the schedule. A Nothing
                        ' entity name throws at ToUpper and ends in the catch block.
                        UsrViewCalendar.setViewMode(UsrViewCalendar.ViewMode.Timeline)
                    Else
                        UsrViewCalendar.setViewMode(UsrViewCalendar.ViewMode.Schedule)
                    End If
                    ' Both sides are upper-cased, so "weekly" and "WEEKLY" both pick week view.
                    ' "Today" moves to the current date without changing mode. Any other name
                    ' leaves the schedule mode unchanged.
                    Select Case entityname.ToUpper
                        Case "Daily".ToUpper
                            UsrViewCalendar.setScheduleMode(UsrViewCalendar.ScheduleMode.DayView, True)
                        Case "WorkWeek".ToUpper
                            UsrViewCalendar.setScheduleMode(UsrViewCalendar.ScheduleMode.WorkWeek, True)
                        Case "Weekly".ToUpper
                            UsrViewCalendar.setScheduleMode(UsrViewCalendar.ScheduleMode.WeekView, True)
                        Case "Monthly".ToUpper
                            UsrViewCalendar.setScheduleMode(UsrViewCalendar.ScheduleMode.MonthView, True)
                        Case "Today".ToUpper
                            UsrViewCalendar.GoToToday()
                    End Select

                Case ViewMode.Tasks
                    uipNavigator.SelectedPanel = uiPanelTasks
                    If UsrViewTaskList Is Nothing Then
                        ' HostApplicationAfterLogon is invoked directly with Nothing arguments so
                        ' the new task list runs its logon setup before the first refresh.
                        UsrViewTaskList = New UsrViewTaskList(Me.HostApplication, Me.HostFramework, GallanexEnums.EntityViewMode.Standalone, GallanexEnums.EntityTabMode.None, String.Empty)
                        pnlViewContainer.Controls.Add(UsrViewTaskList)
                        UsrViewTaskList.Visible = True
                        UsrViewTaskList.Name = "UsrViewTaskList"
                        UsrViewTaskList.Dock = DockStyle.Fill
                        UsrViewTaskList.BringToFront()
                        UsrViewTaskList.HostApplicationAfterLogon(Nothing, Nothing)
                        UsrViewTaskList.RefreshTaskList()
                    Else
                        UsrViewTaskList.BringToFront()
                    End If

                Case ViewMode.Opportunities
                    uipNavigator.SelectedPanel = uiPanelOpportunities
                    If UsrViewOpportunityList Is Nothing Then
                        ' The opportunity list gets the same direct logon call before its first
                        ' refresh.
                        UsrViewOpportunityList = New UsrViewOpportunityList(Me.HostApplication, Me.HostFramework, GallanexEnums.EntityViewMode.Standalone, GallanexEnums.EntityTabMode.None)
                        pnlViewContainer.Controls.Add(UsrViewOpportunityList)
                        UsrViewOpportunityList.Visible = True
                        UsrViewOpportunityList.Name = "UsrViewOpportunityList"
                        UsrViewOpportunityList.Dock = DockStyle.Fill
                        UsrViewOpportunityList.BringToFront()
                        UsrViewOpportunityList.HostApplicationAfterLogon(Nothing, Nothing)
                        UsrViewOpportunityList.RefreshOpportunityListPlus()
                    Else
                        UsrViewOpportunityList.BringToFront()
                    End If
                Case ViewMode.Contacts
                    uipNavigator.SelectedPanel = uiPanelContacts
                    If usrViewContactList Is Nothing Then
                        ' The contact list is the one generic view given the contact file name
                        ' from GetContactFileName. It is also the view LoadPreferences
                        ' re-initialises.
                        usrViewContactList = New usrViewGeneric(Me.HostApplication, Me.HostFramework, GallanexEnumorators.EntityViewMode.Lookup, GallanexEnums.EntityTabMode.None, _
                    GallanexEnumorators.HostApplicationType.SideKick, Common.Classes.ACTData.ACTTableName.Contact, _
                "Contact", PreferencesDIT, True, GetContactFileName, DisconnectedDatabaseName, String.Empty)
                        pnlViewContainer.Controls.Add(usrViewContactList)
                        usrViewContactList.Visible = True
                        usrViewContactList.Name = "usrViewContactList"
                        usrViewContactList.Dock = DockStyle.Fill
                        usrViewContactList.BringToFront()
                        usrViewContactList.RefreshList(True)

                    Else
                        usrViewContactList.BringToFront()
                    End If
                Case ViewMode.Groups
                    uipNavigator.SelectedPanel = uiPanelGroups
                    If usrViewGroups Is Nothing Then
                        ' Groups use the generic list over the group table with no extra file.
                        usrViewGroups = New usrViewGeneric(Me.HostApplication, Me.HostFramework, GallanexEnumorators.EntityViewMode.Lookup, GallanexEnums.EntityTabMode.None, _
                        GallanexEnumorators.HostApplicationType.SideKick, Common.Classes.ACTData.ACTTableName.Group, _
                            "Group", PreferencesDIT, True, "", DisconnectedDatabaseName, String.Empty)
                        usrViewGroups.Dock = DockStyle.Fill
                        pnlViewContainer.Controls.Add(usrViewGroups)
                        usrViewGroups.Visible = True
                        usrViewGroups.Name = "usrViewGroups"
                        usrViewGroups.Dock = DockStyle.Fill
                        usrViewGroups.BringToFront()
                        usrViewGroups.RefreshList(True)
                    Else
                        usrViewGroups.BringToFront()
                    End If

                Case ViewMode.Companies
                    uipNavigator.SelectedPanel = uiPanelCompanies
                    If usrViewCompanies Is Nothing Then
                        ' Companies use the generic list over the company table with no extra
                        ' file.
                        usrViewCompanies = New usrViewGeneric(Me.HostApplication, Me.HostFramework, GallanexEnumorators.EntityViewMode.Lookup, GallanexEnums.EntityTabMode.None, _
                        GallanexEnumorators.HostApplicationType.SideKick, Common.Classes.ACTData.ACTTableName.Company, _
                            "Company", PreferencesDIT, True, "", DisconnectedDatabaseName, String.Empty)
                        usrViewCompanies.Dock = DockStyle.Fill
                        pnlViewContainer.Controls.Add(usrViewCompanies)
                        usrViewCompanies.Visible = True
                        usrViewCompanies.Name = "usrViewGroups"
                        usrViewCompanies.Dock = DockStyle.Fill
                        usrViewCompanies.BringToFront()
                        usrViewCompanies.RefreshList(True)
                    Else
                        usrViewCompanies.BringToFront()
                    End If
                Case ViewMode.CustomTable

                    'Show the Custom Views
                    If entityname <> String.Empty Then
                        ' The view URN is the URN constant followed by the entity name. With an
                        ' empty name nothing is shown, though CurrentViewMode is still set to
                        ' CustomTable.
                        Dim sView As String = GALLANEX_URN_VIEW & entityname
                        usrCustomViewsShow(sView, entityname)
                    End If

            End Select

        Catch ex As Exception
            LogError.Write(ex, "SetViewMode")
        End Try

    End Sub


    Private Sub SetViewModeStartup()
        Try
            ' Startup values come from PreferencesStandAlone, so LoadPreferences must have created
            ' it first. If it is Nothing, the exception is logged and no view is chosen.
            Dim view As String = PreferencesStandAlone.GetValue("StartupViewName")
            Dim entity As String = PreferencesStandAlone.GetValue("StartupEntityName")
            If view = String.Empty Then
                ' A missing startup view falls back to Contacts.
                view = ViewMode.Contacts.ToString
            End If

            ' The stored string is matched against enum member names. Only Calendar, Tasks,
            ' Contacts, Opportunities and CustomTable are recognised, and every other name,
            ' including Reports or Groups, opens Home.
            Select Case view.ToString
                Case ViewMode.Calendar.ToString
                    SetViewMode(ViewMode.Calendar, "")
                Case ViewMode.Tasks.ToString
                    SetViewMode(ViewMode.Tasks, "")
                Case ViewMode.Contacts.ToString
                    SetViewMode(ViewMode.Contacts, "")
                Case ViewMode.Opportunities.ToString
                    SetViewMode(ViewMode.Opportunities, "")
                Case ViewMode.CustomTable.ToString
                    SetViewMode(ViewMode.CustomTable, entity)
                Case Else
                    SetViewMode(ViewMode.Home, "")
            End Select
        Catch ex As Exception
            LogError.Write(ex, "SetViewModeStartup")
        End Try
    End Sub

    Private Function usrCustomViewsShow(ByVal ViewURN As String, ByVal sEntityName As String) As usrViewGeneric
        Try
            Dim o As usrCustomViewControl = Nothing 'control for the current view
            'setup the collapsible panel and show the current user control view
            If usrCustomViewContainer Is Nothing OrElse usrCustomViewContainer.IsDisposed Then
                usrCustomViewContainer = New usrCustomViewContainer
                usrCustomViewContainer.Name = "usrCustomViews"
                usrCustomViewContainer.Dock = DockStyle.Fill
            End If

            'we want to see if the view already exists, if it does then show it and hide the others
            For Each oCustomView As usrCustomViewControl In usrCustomViewContainer.Controls
                If oCustomView.ViewURN.ToUpper = ViewURN.ToUpper Then
                    o = oCustomView
                Else
                    oCustomView.Visible = False
                End If
            Next
            ' A new view is named after its URN and added to the container before its inner
            ' generic view is built.
            If o Is Nothing Then
                'create new view & contents
                o = New usrCustomViewControl(ViewURN, sEntityName)
                o.Name = ViewURN
                usrCustomViewContainer.Controls.Add(o)
                o.AddusrViewGeneric(Me.HostFramework, PreferencesDIT)

                ' The container is brought forward early only when the inner generic view was
                ' actually created.
                If o.usrViewGeneric IsNot Nothing Then
                    usrCustomViewContainer.Visible = True
                    usrCustomViewContainer.BringToFront()
                    Application.DoEvents()

                End If
            Else
                'show existing view & contents
                o.Visible = True
                o.BringToFront()

            End If

            ' The container is shown and raised whether the view was new or reused.
            usrCustomViewContainer.Visible = True
            usrCustomViewContainer.BringToFront()
            'If the container does not already exist in this container then add it to pnlViewContainer
            If Controls.IndexOf(usrCustomViewContainer) = -1 Then
                pnlViewContainer.Controls.Add(usrCustomViewContainer)
                usrCustomViewContainer.Dock = DockStyle.Fill
                usrCustomViewContainer.BringToFront()
            End If


            'select correct panel icon in navigator
            For Each o2 As Janus.Windows.UI.Dock.UIPanel In Me.uipNavigator.Panels
                ' The navigator panel name is "uiPanelCustomTable" followed by the entity name,
                ' compared case-insensitively. For example, entity "Projects" selects a panel
                ' named uiPanelCustomTableProjects, and the first match wins.
                If o2.Name.ToUpper = "uiPanelCustomTable".ToUpper & sEntityName.ToUpper Then
                    Me.uipNavigator.SelectedPanel = o2
                    Exit For
                End If
            Next

            ' The result can be Nothing if the inner generic view was not created. Any exception
            ' also yields Nothing.
            Return o.usrViewGeneric


        Catch ex As Exception
            LogError.Write(ex, "usrCustomViewsShow")
        End Try
        Return Nothing
    End Function

    Private Sub usrCustomViewsHide()
        Try
            If usrCustomViewContainer IsNot Nothing Then
                ' The container and its children are kept for reuse. Sending it back lets the
                ' other views in pnlViewContainer show through.
                usrCustomViewContainer.Visible = False
                usrCustomViewContainer.SendToBack()
            End If
        Catch ex As Exception
            LogError.Write(ex, "usrCustomViewsHide")
        End Try
    End Sub
    Private Function GetActiveCustomView() As usrViewGeneric
        Try
            If usrCustomViewContainer IsNot Nothing Then
                'obtain each custom view and compare it
                For Each o As usrCustomViewControl In usrCustomViewContainer.Controls
                    If o.Visible Then
                        Return o.usrViewGeneric
                    End If
                Next
            End If
        Catch ex As Exception
            LogError.Write(ex, "GetActiveCustomView")
        End Try
        Return Nothing
    End Function


#End Region
#End Region

#Region "Navigator"

    Private Sub uipNavigator_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles uipNavigator.Paint
        Dim g As System.Drawing.Graphics = e.Graphics
        Dim _SEPCOL As New System.Drawing.Pen(System.Drawing.Color.FromArgb(196, 196, 196))
        ' The rectangle starts at -1,-1 with the control's width and its height plus 3. The left,
        ' top and bottom edges fall outside the client area. Only the right edge lands inside, at
        ' x = Width - 1, giving a one-pixel light grey line down the right side.
        g.DrawRectangle(_SEPCOL, New Rectangle(-1, -1, uipNavigator.Width, uipNavigator.Height + 3))
        ' A new pen is created on every paint, so it is disposed here to free the GDI handle.
        _SEPCOL.Dispose()
    End Sub
#End Region


#Region "Locate and Browse for Missing Database"
    'Browse for the Missing database user control
    Private Sub uiBtnLocate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnLocate.Click
        Try
            Dim fdlg As New OpenFileDialog
            fdlg.Title = "Open: ACT! Database"
            fdlg.AddExtension = False
            ' The filter offers .pad files or all files. AddExtension is off, so a typed name is
            ' not given an extension.
            fdlg.Filter = "ACT Database Files|*.pad|All Files| *.*"
            If fdlg.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                ' Passing True makes re-picking a path already in the list show a message instead
                ' of adding it silently.
                DataBaseListAdd(fdlg.FileName, True)
            End If
        Catch ex As Exception
            LogError.Write(ex, "frmLogin:uiBtnLocate_Click")
        End Try
    End Sub


    Private Sub DataBaseListAdd(ByVal DatabaseNameAndPath As String, ByVal lWarnUsers As Boolean)
        Try
            Dim lInList As Boolean = False
            ' Duplicates are found by comparing each item's Value with the full path. The loop
            ' keeps going after a match, which does not change the outcome.
            For Each o As Gallanex.Common.Classes.Objects.ObjectNamed In lbDatabases.Items
                If o.Value = DatabaseNameAndPath Then
                    lInList = True
                End If
            Next
            If Not lInList Then
                ' Each item keeps the full path as its Value, with a shorter name from
                ' JustFileNameNoExt for display.
                lbDatabases.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(DatabaseNameAndPath, JustFileNameNoExt(DatabaseNameAndPath)))
            Else
                If lWarnUsers Then MessageBox.Show(DatabaseNameAndPath & " is already in the list.", "Gallanex Impact StandAlone 2011", MessageBoxButtons.OK)
            End If
            ' The list is saved after every call, including when the path was a duplicate and
            ' nothing changed.
            DataBaseListSave()
        Catch ex As Exception
            LogError.Write(ex, "frmLogin:DataBaseListAdd")
        End Try
    End Sub

    Private Sub DataBaseListRemove()
        Try
            ' Removes whichever item is selected, and the list is then saved whether or not
            ' anything was removed.
            lbDatabases.Items.Remove(lbDatabases.SelectedItem)
            DataBaseListSave()
        Catch ex As Exception
            LogError.Write(ex, "frmLogin:DataBaseListRemove")
        End Try
    End Sub


#End Region


End Class
