' Swaps the host's native company, calendar, task and opportunity list controls for the plugin's
' own user controls. Each view is either docked in the native control's parent container or
' floated in a separate frmContainer window, and the native controls come back when a feature's
' master switch is off. Each Display method reads a master switch and a FormFloat preference,
' finds the native control by name in HostApplication.CurrentView, creates the custom view only
' when none exists or it is disposed, attaches or detaches its handlers, and then sets Visible on
' every sibling in that container. The methods share the class-level loFormFloat flag, which each
' call overwrites before reading it, and the view and container fields are reused across calls
' until disposed. The file also scans the Plugins folder for IPlugin assemblies, refreshes or
' removes the plugin's menus, navigation bar and detail tabs, and returns the active generic
' custom view.
Imports Infragistics.Win.UltraWinExplorerBar
Imports Janus.Windows.GridEX
Imports Janus.Windows.GridEX.EditControls
Imports Janus.Windows.UI.CalendarCombo
Imports System.Data.SqlClient
Imports System.Drawing.Image
Imports System.Reflection
Imports System.IO
Imports System.IO.Directory
Imports System.Threading
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Views
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.Hook
Imports Gallanex.Common.GridEX
Imports Gallanex.Common.Filters
Imports Act.UI
Imports Act.Framework
Imports Act.Shared
Imports Act.UI.Core
Imports Janus.Windows.UI.Tab
Imports Infragistics.Win


Partial Public Class ImpactforACT
    Implements IPlugin


#Region " Public Functions "

    ''' <summary>
    ''' Shows the company list plus in place of the host's company grid, in a floating window, or
    ''' not at all. Any exception, including a missing "Grid" control, is logged under this method's
    ''' name and ends the call.
    ''' </summary>
    Private Sub DisplayCompanyListInACT()
        Try
            'Check if master switch for comp list plus has been set to true.
            Dim MasterSwitch As String = Preferences.GetValue(Preferences.CurrentDatabaseName & ".MasterSwitch" & "." & "Act.UI.ICompanyListView").ToString.ToUpper
            ' The value read from Preferences above is overwritten here, so only the company-list
            ' store decides the switch. This value is not upper-cased, so only the exact text
            ' "TRUE" or an empty value turns the custom view on.
            MasterSwitch = PreferencesCompanyList.GetValue("MasterSwitch")
            ' An empty setting counts as on and is written back as "TRUE", so later calls read the
            ' stored value instead of defaulting again.
            If MasterSwitch = String.Empty Then
                MasterSwitch = "TRUE"
                PreferencesCompanyList.SetValue("MasterSwitch", "TRUE")
            End If
            If MasterSwitch = "TRUE" Then
                'Check to see if plugin user view has already been created.
                loFormFloat = IIf(PreferencesCompanyList.GetValue("FormFloat").ToString.ToUpper = "TRUE", True, False)
                ' oGrid is typed Object, so Parent, Visible and Controls are late bound. If no
                ' "Grid" control is found, oGrid.Parent throws before any visibility has changed.
                Dim oGrid As Object = FindControl("Grid", HostApplication.CurrentView)
                Dim loView As Control = FindControl("usrViewCompanyList", oGrid.Parent)
                ' The view is found by its Name in the grid's parent, so the custom control's Name
                ' must equal "usrViewCompanyList". If it is already there, it is only refreshed
                ' and not added again, unless the float preference is on.
                If loView Is Nothing OrElse loView.IsDisposed OrElse loFormFloat Then
                    'Do we already have an instance of the company list view?
                    If usrViewCompanyList Is Nothing OrElse usrViewCompanyList.IsDisposed Then
                        'If not create one.
                        'Do we want to sit in the tab control or it's own window.
                        CreateCustomViewCompanyList(True)

                    End If
                    ' Docked mode: adding the view to the grid's parent also takes it out of a
                    ' floating container, because a Windows Forms control has only one parent.
                    ' Handlers are attached only in this branch and are detached in the floating
                    ' and switched-off branches.
                    If Not loFormFloat Then
                        oGrid.Parent.Controls.Add(usrViewCompanyList)
                        AddhandlersCompanies()
                        ' The docked view is loaded with the host's current company straight after
                        ' its handlers are attached.
                        usrViewCompanyList.RefreshCompany(HostApplication.ApplicationState.CurrentCompany)

                    Else
                        ' Floating mode: handlers are detached and the native grid with all its
                        ' siblings is shown again. The host view then works normally while the
                        ' custom view lives in its own window.
                        RemovehandlersCompanies()
                        oGrid.Visible = True
                        For Each loControl As Control In oGrid.Parent.Controls
                            If loControl.Name <> "usrViewCompanyList" Then loControl.Visible = True
                        Next
                        usrViewCompanyList.Visible = True
                        ' The container window is built once and reused, so the notice box appears
                        ' only when it is first created. On later calls, adding the view again
                        ' pulls it back into the existing container from wherever it sits.
                        If oFormContainerCompanyList Is Nothing OrElse oFormContainerCompanyList.IsDisposed Then
                            oFormContainerCompanyList = New frmContainer(HostApplication, HostFramework, usrViewCompanyList, "Impact - Company List Plus")
                            oFormContainerCompanyList.Controls.Add(usrViewCompanyList)
                            oFormContainerCompanyList.Show()
                            MessageBox.Show("The company list is now on the toolbar and can be moved into a second monitor." & vbCr & vbCr & "Please use the toolbar icon at the bottom of your screen to access." & vbCr & vbCr & "ACT! will now come forward.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, MessageBoxOptions.ServiceNotification)
                        Else
                            oFormContainerCompanyList.Controls.Add(usrViewCompanyList)
                            oFormContainerCompanyList.Show()
                        End If
                    End If
                Else
                    usrViewCompanyList.RefreshCompany(HostApplication.ApplicationState.CurrentCompany)
                End If
                ' Runs after both docked paths. Because loFormFloat is False here, the grid and
                ' every sibling are hidden, while the custom view is shown and brought to the
                ' front. Example: a parent holding Grid, a toolbar and usrViewCompanyList ends
                ' with only usrViewCompanyList visible.
                If Not loFormFloat Then
                    oGrid.Visible = loFormFloat
                    For Each loControl As Control In oGrid.Parent.Controls
                        If loControl.Name <> "usrViewCompanyList" Then
                            loControl.Visible = loFormFloat
                        Else
                            loControl.Visible = True
                            loControl.BringToFront()
                        End If
                    Next
                End If
            Else
                ' Switch off: handlers are detached and the native grid and its siblings are
                ' shown. The custom view, if it is still in the parent, is only hidden, not
                ' removed or disposed.
                RemovehandlersCompanies()
                Dim oGrid As Object = FindControl("Grid", HostApplication.CurrentView)
                oGrid.Visible = True
                For Each loControl As Control In oGrid.Parent.Controls
                    If loControl.Name <> "usrViewCompanyList" Then
                        loControl.Visible = True
                    Else
                        loControl.Visible = False
                    End If
                Next
            End If
        Catch ex As Exception
            LogError.Write(ex, "DisplayCompanyListInACT")
        End Try
    End Sub
    ''' <summary>
    ''' Same docking and floating flow as the company list, for the calendar view found as "calUI".
    ''' The switch comes only from the shared Preferences store and has no empty-value default, so
    ''' anything but "TRUE" restores the native calendar.
    ''' </summary>
    Private Sub DisplayCalendarInACT()
        Try
            'Check if master switch for Calendar plus has been set to true.
            Dim MasterSwitch As String = Preferences.GetValue(Preferences.CurrentDatabaseName & ".MasterSwitch" & "." & "Act.UI.ICalendarView").ToString.ToUpper
            If MasterSwitch = "TRUE" Then
                'Check to see if plugin user view has already been created.
                loFormFloat = IIf(PreferencesCalendar.GetValue("FormFloat").ToString.ToUpper = "TRUE", True, False)
                Dim oCalendar As Object = FindControl("calUI", HostApplication.CurrentView)
                Dim loView As Control = FindControl("UsrViewCalendar", oCalendar.Parent)

                ' The view is looked up by the name "UsrViewCalendar", so the custom control must
                ' carry that Name for an existing docked instance to be found and refreshed rather
                ' than added again.
                If loView Is Nothing OrElse loView.IsDisposed OrElse loFormFloat Then
                    'Do we already have an instance of the calendar view?
                    If UsrViewCalendar Is Nothing OrElse UsrViewCalendar.IsDisposed Then
                        'If not create one.
                        'Do we want to sit in the tab control or it's own window.
                        CreateCustomViewCalendarView(True)

                    End If
                    ' Docked: the view is moved into the calendar's parent, handlers are attached,
                    ' and RefreshCalendar runs without arguments, unlike the company list, which
                    ' is passed the current company.
                    If Not loFormFloat Then
                        oCalendar.Parent.Controls.Add(UsrViewCalendar)
                        AddhandlersCalendar()
                        UsrViewCalendar.RefreshCalendar()
                    Else
                        ' Floating: handlers come off and the native calendar and its siblings are
                        ' shown before the view moves to its own container.
                        RemovehandlersCalendar()
                        oCalendar.Visible = True
                        For Each Control As Control In oCalendar.parent.Controls
                            If Control.Name <> "UsrViewCalendar" Then Control.Visible = True
                        Next
                        UsrViewCalendar.Visible = True
                        If oFormContainerCalendar Is Nothing OrElse oFormContainerCalendar.IsDisposed Then
                            oFormContainerCalendar = New frmContainer(HostApplication, HostFramework, UsrViewCalendar, "Impact - Calendar View Plus")
                            oFormContainerCalendar.Controls.Add(UsrViewCalendar)
                            oFormContainerCalendar.Show()
                            MessageBox.Show("The calendar is now on the toolbar and can be moved into a second monitor." & vbCr & vbCr & "Please use the toolbar icon at the bottom of your screen to access." & vbCr & vbCr & "ACT! will now come forward.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, MessageBoxOptions.ServiceNotification)
                        Else
                            oFormContainerCalendar.Controls.Add(UsrViewCalendar)
                            oFormContainerCalendar.Show()
                        End If
                    End If
                Else
                    UsrViewCalendar.RefreshCalendar()
                End If
                ' With loFormFloat False, every sibling except UsrViewCalendar is hidden and the
                ' custom view is raised above them.
                If Not loFormFloat Then
                    oCalendar.Visible = loFormFloat
                    For Each Control As Control In oCalendar.parent.Controls
                        If Control.Name <> "UsrViewCalendar" Then
                            Control.Visible = loFormFloat
                        Else
                            Control.Visible = True
                            Control.BringToFront()
                        End If
                    Next
                End If
            Else
                ' Switch off: the native calendar is looked up again, because oCalendar from the
                ' other branch is out of scope here.
                RemovehandlersCalendar()
                Dim oCalendar As Object = FindControl("calUI", HostApplication.CurrentView)
                oCalendar.Visible = True
                For Each Control As Control In oCalendar.parent.Controls
                    If Control.Name <> "UsrViewCalendar" Then
                        Control.Visible = True
                    Else
                        Control.Visible = False
                    End If
                Next
            End If
        Catch ex As Exception
            LogError.Write(ex, "DisplayCalendarinACT")
        End Try
    End Sub
    ''' <summary>
    ''' Same flow for the task list, whose native grid is found as "theGrid" and whose custom view
    ''' is named "UsrViewTaskList".
    ''' </summary>
    Private Sub DisplayTaskListInACT()
        Try
            'Check if master switch for task list plus has been set to true.
            Dim MasterSwitch As String = Preferences.GetValue(Preferences.CurrentDatabaseName & ".MasterSwitch" & "." & "Act.UI.ITaskView").ToString.ToUpper
            If MasterSwitch = "TRUE" Then
                'Check to see if plugin user view has already been created.
                loFormFloat = IIf(PreferencesTaskList.GetValue("FormFloat").ToString.ToUpper = "TRUE", True, False)
                Dim oGrid As Object = FindControl("theGrid", HostApplication.CurrentView)
                Dim loView As Control = FindControl("UsrViewTaskList", oGrid.Parent)
                ' This If has no Else, so when the docked view already exists nothing is refreshed
                ' here. The block after it still re-hides the native grid and raises the custom
                ' view.
                If loView Is Nothing OrElse loView.IsDisposed OrElse loFormFloat Then
                    'Do we already have an instance of the task list view?
                    If UsrViewTaskList Is Nothing OrElse UsrViewTaskList.IsDisposed Then
                        'If not create one.
                        'Do we want to sit in the tab control or it's own window.
                        CreateCustomViewTaskList(True)
                    End If
                    If Not loFormFloat Then
                        oGrid.Parent.Controls.Add(UsrViewTaskList)
                        AddhandlersTasks()
                        ' BindSelectorsFirstTime runs each time the view is docked, after the
                        ' handlers are attached.
                        UsrViewTaskList.BindSelectorsFirstTime()
                    Else
                        ' Floating: handlers come off and the native task grid and its siblings
                        ' are made visible before the view moves to its container.
                        RemovehandlersTasks()
                        oGrid.Visible = True
                        For Each Control As Control In oGrid.parent.Controls
                            If Control.Name <> "UsrViewTaskList" Then Control.Visible = True
                        Next
                        UsrViewTaskList.Visible = True
                        If oFormContainerTaskList Is Nothing OrElse oFormContainerTaskList.IsDisposed Then
                            oFormContainerTaskList = New frmContainer(HostApplication, HostFramework, UsrViewTaskList, "Impact - Task List Plus")
                            oFormContainerTaskList.Controls.Add(UsrViewTaskList)
                            oFormContainerTaskList.Show()
                            MessageBox.Show("The task list is now on the toolbar and can be moved into a second monitor." & vbCr & vbCr & "Please use the toolbar icon at the bottom of your screen to access." & vbCr & vbCr & "ACT! will now come forward.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, MessageBoxOptions.ServiceNotification)
                        Else
                            oFormContainerTaskList.Controls.Add(UsrViewTaskList)
                            oFormContainerTaskList.Show()
                        End If
                    End If
                End If
                ' Hides theGrid and its siblings and shows UsrViewTaskList on top whenever the
                ' list is not floating.
                If Not loFormFloat Then
                    oGrid.Visible = loFormFloat
                    For Each Control As Control In oGrid.parent.Controls
                        If Control.Name <> "UsrViewTaskList" Then
                            Control.Visible = loFormFloat
                        Else
                            Control.Visible = True
                            Control.BringToFront()
                        End If
                    Next
                End If
            Else
                ' Switch off: handlers are removed, the native task grid is shown and
                ' UsrViewTaskList is hidden but kept in the parent.
                RemovehandlersTasks()
                Dim oGrid As Object = FindControl("theGrid", HostApplication.CurrentView)
                oGrid.Visible = True
                For Each Control As Control In oGrid.parent.Controls
                    If Control.Name <> "UsrViewTaskList" Then
                        Control.Visible = True
                    Else
                        Control.Visible = False
                    End If
                Next
            End If
        Catch ex As Exception
            LogError.Write(ex, "DisplayTaskListInACT")
        End Try
    End Sub
    ''' <summary>
    ''' Same flow for the opportunity list, found as "oppGrid", with four extra sibling controls
    ''' handled by name.
    ''' </summary>
    Private Sub DisplayOpportunityListinACT()
        Try
            'Check if master switch for opportunity list plus has been set to true.
            Dim MasterSwitch As String = Preferences.GetValue(Preferences.CurrentDatabaseName & ".MasterSwitch" & "." & "Act.UI.IOpportunityView").ToString.ToUpper
            If MasterSwitch = "TRUE" Then
                'Check to see if plugin user view has already been created.
                loFormFloat = IIf(PreferencesOpportunityList.GetValue("FormFloat").ToString.ToUpper = "TRUE", True, False)
                ' If "oppGrid" is not in the current view, the next line throws and the error is
                ' logged under this method's name.
                Dim oGrid As Object = FindControl("oppGrid", HostApplication.CurrentView)
                Dim loView As Control = FindControl("UsrViewOpportunityList", oGrid.Parent)
                If loView Is Nothing OrElse loView.IsDisposed OrElse loFormFloat Then
                    'Do we already have an instance of the usrviewopportunitylist?
                    If UsrViewOpportunityList Is Nothing OrElse UsrViewOpportunityList.IsDisposed Then
                        'If not create one.
                        'Do we want to sit in the tab control or it's own window.
                        CreateCustomViewOpportunityList(True)

                    End If
                    ' Docked: the view joins oppGrid's parent, gets its handlers, and is loaded
                    ' with the full RefreshOpportunityListPlus.
                    If Not loFormFloat Then
                        oGrid.Parent.Controls.Add(UsrViewOpportunityList)
                        AddhandlersOpportunities()
                        UsrViewOpportunityList.RefreshOpportunityListPlus()
                    Else
                        RemovehandlersOpportunities()
                        oGrid.Visible = True
                        For Each Control As Control In oGrid.parent.Controls
                            ' lnForward, lnEnd, lnBegin and lnBackward keep their current
                            ' visibility when floating, so they do not reappear next to the native
                            ' oppGrid.
                            If Control.Name <> "UsrViewOpportunityList" And Control.Name <> "lnForward" And Control.Name <> "lnEnd" And Control.Name <> "lnBegin" And Control.Name <> "lnBackward" Then Control.Visible = True
                        Next
                        UsrViewOpportunityList.Visible = True
                        ' The container is built once and then reused; the notice box appears only
                        ' on its creation.
                        If oFormContainerOpportunityList Is Nothing OrElse oFormContainerOpportunityList.IsDisposed Then
                            oFormContainerOpportunityList = New frmContainer(HostApplication, HostFramework, UsrViewOpportunityList, "Impact - Opportunity Plus")
                            oFormContainerOpportunityList.Controls.Add(UsrViewOpportunityList)
                            oFormContainerOpportunityList.Show()
                            MessageBox.Show("The opportunity list is now on the toolbar and can be moved into a second monitor." & vbCr & vbCr & "Please use the toolbar icon at the bottom of your screen to access." & vbCr & vbCr & "ACT! will now come forward.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, MessageBoxOptions.ServiceNotification)
                        Else
                            oFormContainerOpportunityList.Controls.Add(UsrViewOpportunityList)
                            oFormContainerOpportunityList.Show()
                        End If
                    End If
                Else
                    ' A view that is already docked gets RefreshOpportunityListPlusChanges instead
                    ' of the full refresh used when it is first docked.
                    UsrViewOpportunityList.RefreshOpportunityListPlusChanges()
                End If
                ' In docked mode the four ln controls are hidden along with oppGrid and every
                ' other sibling.
                If Not loFormFloat Then
                    oGrid.Visible = loFormFloat
                    For Each Control As Control In oGrid.parent.Controls
                        If Control.Name <> "UsrViewOpportunityList" Then
                            Control.Visible = loFormFloat
                        Else
                            Control.Visible = True
                            Control.BringToFront()
                        End If
                    Next
                End If
            Else
                RemovehandlersOpportunities()
                Dim oGrid As Object = FindControl("oppGrid", HostApplication.CurrentView)
                oGrid.Visible = True
                For Each Control As Control In oGrid.parent.Controls
                    ' Here the four ln controls fall to the Else and are hidden together with the
                    ' custom view, while every other sibling, including oppGrid, is shown.
                    If Control.Name <> "UsrViewOpportunityList" And Control.Name <> "lnForward" And Control.Name <> "lnEnd" And Control.Name <> "lnBegin" And Control.Name <> "lnBackward" Then
                        Control.Visible = True
                    Else
                        Control.Visible = False
                    End If
                Next
            End If
        Catch ex As Exception
            LogError.Write(ex, "DisplayOpportunityListinACT")
        End Try
    End Sub
    ''' <summary>
    ''' Reports, one message box per type, each type in the Plugins folder under the startup path
    ''' that implements Act.UI.IPlugin. An assembly with two such types produces two boxes.
    ''' </summary>
    Private Sub getPlugins()
        Try
            Dim PluginsDir As New DirectoryInfo(Application.StartupPath & "\Plugins\")
            For Each D As FileInfo In PluginsDir.GetFiles("*.dll")
                ' Each file has its own Try with an empty Catch, so a DLL that cannot be loaded or
                ' whose types cannot be read is skipped silently and the scan continues.
                Try
                    ' Assembly.LoadFrom loads the DLL into the running process, and it stays
                    ' loaded after the check whether or not it matched.
                    Dim D2 As Type() = Assembly.LoadFrom(D.FullName).GetTypes()
                    For Each T As Type In D2
                        'Check to see if plugin implements the Act.UI.IPlugin interface.
                        If T.GetInterface("Act.UI.IPlugin") IsNot Nothing Then
                            MessageBox.Show(D.FullName & " is an ACT plugin that supports iPlugin interface.")
                        End If
                    Next
                Catch ex As Exception
                End Try
            Next
        Catch ex As Exception
            ' Only failures of the folder scan itself reach this log, for example GetFiles on a
            ' Plugins directory that does not exist.
            LogError.Write(ex, "getPlugins")
        End Try
    End Sub
    ''' <summary>
    ''' Refreshes menus, navigation bar and detail view only when ProductMode is 0 or 1; any other
    ''' mode leaves the UI as it is.
    ''' </summary>
    Private Sub CustomViewsUpdateUI()
        If ProductMode = 0 Or ProductMode = 1 Then
            ' Each update has its own Try, so a failure is logged under its own label and does not
            ' skip the updates after it.
            Try
                ImpactMenusUpdate()
            Catch exs As Exception
                LogError.Write(exs, "CustomViewsUpdateUI:ImpactMenusUpdate")
            End Try
            Try
                ImpactNavBarUpdate()
            Catch exs As Exception
                LogError.Write(exs, "CustomViewsUpdateUI:ImpactNavBarUpdate")
            End Try
            Try
                ' False is passed to ImpactDetailsViewUpdate on this path.
                ImpactDetailsViewUpdate(False)
            Catch exs As Exception
                LogError.Write(exs, "CustomViewsUpdateUI:ImpactDetailsViewUpdate")
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Has no Try, so an exception from any step goes to the caller and the remaining steps are
    ''' skipped; the order is menus, then navigation bar, then detail tabs.
    ''' </summary>
    Private Sub CustomViewsRemoveUI()
        'Update Menus
        ImpactMenusUpdate()
        'Remove Navigation bar items.
        ImpactNavBarRemove()
        'Remove Detail page tabs.
        ImpactDetailsViewRemoveTabs()
    End Sub
    ''' <summary>
    ''' Returns Nothing when CustomViewArray has not been set. Otherwise the result is read from
    ''' CurrentfrmViewGeneric, and an exception there is logged and also yields Nothing.
    ''' </summary>
    Private Function GetActiveCustomView() As usrViewGeneric
        Try
            If Not CustomViewArray Is Nothing Then
                Return CurrentfrmViewGeneric.CurrentViewGeneric
            End If
        Catch ex As Exception
            LogError.Write(ex, "GetActiveCustomView")
        End Try
        Return Nothing
    End Function

#End Region

End Class
