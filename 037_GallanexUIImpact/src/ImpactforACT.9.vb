' Swaps the host's built-in calendar, task list and opportunity views for custom user controls,
' either embedded next to the host control or floated in a separate container form. Each Display
' method reads a per-database master switch and a per-view FormFloat preference. It finds the host
' control by name in the current view, creates or reuses the custom control, wires or unwires its
' handlers, and then sets the visibility of every sibling. The shared field loFormFloat is
' overwritten by each Display call, so it holds the mode of whichever view ran last. The remaining
' helpers update or remove the plugin's menus, nav bar and detail tabs, reload preferences for the
' open custom views, and report the active custom view.
Imports Janus.Windows.GridEX
Imports Microsoft.VisualBasic
Imports Microsoft.Win32
Imports System.IO
Imports System.Threading
Imports System.net.mail
Imports Gallanex.Common
Imports Gallanex.Common.Classes
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Views
Imports Gallanex.Common.WebService
Imports Act.Framework
Imports Act.UI
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.ImportEngine

Partial Public Class ImpactforACT
    Implements Act.UI.IPlugin


#Region "Declarations"
#End Region

    ''' <summary>
    ''' The master switch key is the current database name followed by
    ''' ".MasterSwitch.Act.UI.ICalendarView". The value is upper-cased and compared with "TRUE", so
    ''' any other value, such as "FALSE", takes the restore branch below. Any exception, including
    ''' one from a missing preference or host control, is logged under this method's name and the
    ''' method returns with the layout partly changed.
    ''' </summary>
    Private Sub DisplayCalendarInACT()
        Try
            Dim gsACTFormFloatEnabled As String = Preferences.GetValue("" & Preferences.CurrentDatabaseName & ".MasterSwitch.Act.UI.ICalendarView").ToString.ToUpper

            ' In debug mode, the value from the calendar's own preference store replaces the
            ' per-database switch.
            If oDebugMode Then gsACTFormFloatEnabled = PreferencesCalendar.GetValue("MasterSwitch")

            If gsACTFormFloatEnabled = "TRUE" Then

                ' IIf evaluates both branches and returns Object, hence the CType. The result is
                ' True only when FormFloat reads TRUE in any letter case.
                loFormFloat = CType(IIf(PreferencesCalendar.GetValue("FormFloat").ToString.ToUpper = "TRUE", True, False), Boolean)

                ' The custom view is searched for under the parent of the calUI host control,
                ' which is the same container it is added to when embedded.
                Dim aContainer As Object = ACTAPPFunctions.FindControl("calUI", CType(HostApplication.CurrentView, Control))
                Dim aFoundCalendarControl = ACTAPPFunctions.FindControl("UsrViewCalendar", CType(aContainer.Parent, Control))

                ' A new view is created and added only when none is hosted. If one is already
                ' there, it is only refreshed unless the float preference is on, so repeated
                ' calls never stack duplicate controls.
                If aFoundCalendarControl Is Nothing OrElse aFoundCalendarControl.IsDisposed = True OrElse loFormFloat Then
                    ' A live instance is reused, so switching between embedded and floating moves
                    ' the same control rather than building a new one.
                    If UsrViewCalendar Is Nothing OrElse UsrViewCalendar.IsDisposed = True Then
                        CreateCustomViewCalendarView(True)
                    End If
                    ' Embedding runs only when no hosted copy was found, so handlers are attached
                    ' once per hosting rather than on every call.
                    If loFormFloat = False Then
                        aContainer.Parent.Controls.Add(UsrViewCalendar)
                        AddhandlersCalendar()
                        UsrViewCalendar.RefreshCalendar()
                    Else
                        ' For floating, handlers are detached and the host's own layout is made
                        ' visible again. Only the custom control is left out of that loop; it is
                        ' shown separately below.
                        RemovehandlersCalendar()
                        aContainer.Visible = True
                        For Each oControl As Control In aContainer.parent.Controls
                            If oControl.Name <> "UsrViewCalendar" Then oControl.Visible = True
                        Next
                        UsrViewCalendar.Visible = True
                        ' The container form is built once and then reused. A WinForms control can
                        ' have only one parent, so adding the view to the form's Controls takes it
                        ' out of the host container.
                        If oFormContainerCalendar Is Nothing OrElse oFormContainerCalendar.IsDisposed Then
                            oFormContainerCalendar = New frmContainer(HostApplication, HostFramework, UsrViewCalendar, "Impact - Calendar View Plus")
                            oFormContainerCalendar.Controls.Add(UsrViewCalendar)
                            oFormContainerCalendar.Show()
                            ' The notice appears only when a new container form is created, not
                            ' when an existing one is reshown.
                            MessageBox.Show("The calendar is now on the toolbar and can be moved into a second monitor." & vbCr & vbCr & "Please use the toolbar icon at the bottom of your screen to access." & vbCr & vbCr & "ACT! will now come forward.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1, MessageBoxOptions.ServiceNotification)
                        Else
                            oFormContainerCalendar.Controls.Add(UsrViewCalendar)
                            oFormContainerCalendar.Show()
                        End If
                    End If
                Else
                    ' Already embedded and not floating: the existing view is only refreshed.
                    UsrViewCalendar.RefreshCalendar()
                End If
                ' When embedded, every sibling, including the built-in container, is hidden.
                ' The custom view is shown and brought to the front. In floating mode the host
                ' layout was shown again above.
                If loFormFloat = False Then
                    aContainer.Visible = loFormFloat
                    For Each oControl As Control In aContainer.parent.Controls
                        If oControl.Name <> "UsrViewCalendar" Then
                            oControl.Visible = loFormFloat
                        Else
                            oControl.Visible = True
                            oControl.BringToFront()
                        End If
                    Next
                End If
            Else
                ' With the switch off, the custom view is hidden but stays in the host's control
                ' tree. When the switch is turned on again, it is found above and only refreshed
                ' instead of being added a second time.
                RemovehandlersCalendar()
                Dim aContainer As Object = ACTAPPFunctions.FindControl("calUI", CType(HostApplication.CurrentView, Control))
                aContainer.Visible = True
                For Each oControl As Control In aContainer.parent.Controls
                    If oControl.Name <> "UsrViewCalendar" Then
                        oControl.Visible = True
                    Else
                        oControl.Visible = False
                    End If
                Next
            End If

        Catch ex As Exception
            LogError.Write(ex, "DisplayCalendarinACT")
        End Try
    End Sub

    ''' <summary>
    ''' Follows the calendar flow, using the "theGrid" host control and the ITaskView switch key.
    ''' There are two differences. A newly embedded view binds its selectors instead of refreshing.
    ''' An already embedded view gets no refresh, because the Else branch below is empty.
    ''' </summary>
    Private Sub DisplayTaskListInACT()
        Try
            Dim gsACTFormFloatEnabled As String = Preferences.GetValue("" & Preferences.CurrentDatabaseName & ".MasterSwitch.Act.UI.ITaskView").ToString.ToUpper

            If oDebugMode Then gsACTFormFloatEnabled = PreferencesTaskList.GetValue("MasterSwitch")

            If gsACTFormFloatEnabled = "TRUE" Then

                ' True only when the task list's FormFloat preference reads TRUE in any case. The
                ' shared loFormFloat is overwritten.
                loFormFloat = CType(IIf(PreferencesTaskList.GetValue("FormFloat").ToString.ToUpper = "TRUE", True, False), Boolean)

                Dim aContainer As Object = ACTAPPFunctions.FindControl("theGrid", CType(HostApplication.CurrentView, Control))
                Dim aFoundTaskListControl = ACTAPPFunctions.FindControl("UsrViewTaskList", CType(aContainer.Parent, Control))

                ' Reaching the floating path with a live instance moves that same control into the
                ' container form.
                If aFoundTaskListControl Is Nothing OrElse aFoundTaskListControl.IsDisposed = True OrElse loFormFloat Then
                    If UsrViewTaskList Is Nothing OrElse UsrViewTaskList.IsDisposed = True Then
                        CreateCustomViewTaskList(True)
                    End If
                    If loFormFloat = False Then
                        aContainer.Parent.Controls.Add(UsrViewTaskList)
                        AddhandlersTasks()
                        UsrViewTaskList.BindSelectorsFirstTime()
                    Else
                        ' The task list's handlers are detached before it floats, and every host
                        ' sibling is made visible again.
                        RemovehandlersTasks()
                        aContainer.Visible = True
                        For Each oControl As Control In aContainer.parent.Controls
                            If oControl.Name <> "UsrViewTaskList" Then oControl.Visible = True
                        Next
                        UsrViewTaskList.Visible = True
                        ' One container form per view type is kept and reshown on later calls.
                        If oFormContainerTaskList Is Nothing OrElse oFormContainerTaskList.IsDisposed Then
                            oFormContainerTaskList = New frmContainer(HostApplication, HostFramework, UsrViewTaskList, "Impact - Task List Plus")
                            oFormContainerTaskList.Controls.Add(UsrViewTaskList)
                            oFormContainerTaskList.Show()
                            MessageBox.Show("The task list is now on the toolbar and can be moved into a second monitor." & vbCr & vbCr & "Please use the toolbar icon at the bottom of your screen to access." & vbCr & vbCr & "ACT! will now come forward.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1, MessageBoxOptions.ServiceNotification)
                        Else
                            oFormContainerTaskList.Controls.Add(UsrViewTaskList)
                            oFormContainerTaskList.Show()
                        End If
                    End If
                Else
                End If
                ' Embedded mode hides theGrid and all its siblings except the custom task list,
                ' which is shown and brought to the front.
                If loFormFloat = False Then
                    aContainer.Visible = loFormFloat
                    For Each oControl As Control In aContainer.parent.Controls
                        If oControl.Name <> "UsrViewTaskList" Then
                            oControl.Visible = loFormFloat
                        Else
                            oControl.Visible = True
                            oControl.BringToFront()
                        End If
                    Next
                End If
            Else
                ' Switching off restores the host grid and its siblings and hides the custom task
                ' list without disposing it.
                RemovehandlersTasks()
                Dim aContainer As Object = ACTAPPFunctions.FindControl("theGrid", CType(HostApplication.CurrentView, Control))
                aContainer.Visible = True
                For Each oControl As Control In aContainer.parent.Controls
                    If oControl.Name <> "UsrViewTaskList" Then
                        oControl.Visible = True
                    Else
                        oControl.Visible = False
                    End If
                Next
            End If


        Catch ex As Exception
            LogError.Write(ex, "DisplayTaskListInACT")
        End Try
    End Sub

    ''' <summary>
    ''' Follows the calendar flow, using the "oppGrid" host and the IOpportunityView key. An already
    ''' embedded view gets the lighter RefreshOpportunityListPlusChanges call instead of a full
    ''' refresh. The four controls named lnForward, lnEnd, lnBegin and lnBackward are handled
    ''' differently from the other host siblings.
    ''' </summary>
    Private Sub DisplayOpportunityListinACT()
        Try
            Dim gsACTFormFloatEnabled As String = Preferences.GetValue("" & Preferences.CurrentDatabaseName & ".MasterSwitch.Act.UI.IOpportunityView").ToString.ToUpper

            If oDebugMode Then gsACTFormFloatEnabled = PreferencesOpportunityList.GetValue("MasterSwitch")

            If gsACTFormFloatEnabled = "TRUE" Then

                loFormFloat = CType(IIf(PreferencesOpportunityList.GetValue("FormFloat").ToString.ToUpper = "TRUE", True, False), Boolean)

                Dim aContainer As Object = ACTAPPFunctions.FindControl("oppGrid", CType(HostApplication.CurrentView, Control))
                Dim aFoundOpportunityListControl = ACTAPPFunctions.FindControl("UsrViewOpportunityList", CType(aContainer.Parent, Control))

                If aFoundOpportunityListControl Is Nothing OrElse aFoundOpportunityListControl.IsDisposed = True OrElse loFormFloat Then
                    If UsrViewOpportunityList Is Nothing OrElse UsrViewOpportunityList.IsDisposed = True Then
                        CreateCustomViewOpportunityList(True)
                    End If
                    If loFormFloat = False Then
                        aContainer.Parent.Controls.Add(UsrViewOpportunityList)
                        AddhandlersOpportunities()
                        UsrViewOpportunityList.RefreshOpportunityListPlus()
                    Else
                        RemovehandlersOpportunities()
                        aContainer.Visible = True
                        For Each oControl As Control In aContainer.parent.Controls
                            ' The four ln controls keep their current visibility when the host
                            ' layout is restored for floating. Only the other siblings are forced
                            ' visible.
                            If oControl.Name <> "UsrViewOpportunityList" And oControl.Name <> "lnForward" And oControl.Name <> "lnEnd" And oControl.Name <> "lnBegin" And oControl.Name <> "lnBackward" Then oControl.Visible = True
                        Next
                        UsrViewOpportunityList.Visible = True
                        ' On the first float, a container form is created, the view is moved into
                        ' it and the user is notified. Later calls only reshow that form.
                        If oFormContainerOpportunityList Is Nothing OrElse oFormContainerOpportunityList.IsDisposed Then
                            oFormContainerOpportunityList = New frmContainer(HostApplication, HostFramework, UsrViewOpportunityList, "Impact - Opportunity Plus")
                            oFormContainerOpportunityList.Controls.Add(UsrViewOpportunityList)
                            oFormContainerOpportunityList.Show()
                            MessageBox.Show("The opportunity list is now on the toolbar and can be moved into a second monitor." & vbCr & vbCr & "Please use the toolbar icon at the bottom of your screen to access." & vbCr & vbCr & "ACT! will now come forward.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1, MessageBoxOptions.ServiceNotification)
                        Else
                            oFormContainerOpportunityList.Controls.Add(UsrViewOpportunityList)
                            oFormContainerOpportunityList.Show()
                        End If
                    End If
                Else
                    UsrViewOpportunityList.RefreshOpportunityListPlusChanges()
                End If
                ' Embedded mode hides the host grid and every sibling, including the four ln
                ' controls, and then shows the custom view on top.
                If loFormFloat = False Then
                    aContainer.Visible = loFormFloat
                    For Each oControl As Control In aContainer.parent.Controls
                        If oControl.Name <> "UsrViewOpportunityList" Then
                            oControl.Visible = loFormFloat
                        Else
                            oControl.Visible = True
                            oControl.BringToFront()
                        End If
                    Next
                End If
            Else
                RemovehandlersOpportunities()
                Dim aContainer As Object = ACTAPPFunctions.FindControl("oppGrid", CType(HostApplication.CurrentView, Control))
                aContainer.Visible = True
                For Each oControl As Control In aContainer.parent.Controls
                    ' With the switch off, the four ln controls are hidden together with the
                    ' custom view, and every other sibling is shown.
                    If oControl.Name <> "UsrViewOpportunityList" And oControl.Name <> "lnForward" And oControl.Name <> "lnEnd" And oControl.Name <> "lnBegin" And oControl.Name <> "lnBackward" Then
                        oControl.Visible = True
                    Else
                        oControl.Visible = False
                    End If
                Next
            End If

        Catch ex As Exception
            LogError.Write(ex, "DisplayOpportunityListinACT")
        End Try
    End Sub

    ''' <summary>
    ''' Scans the Plugins folder under the application startup path. A message is shown for each
    ''' type whose interfaces include one named "Act.UI.IPlugin", so a file with two such types
    ''' produces two messages. Each file is loaded into the process with LoadFrom.
    ''' </summary>
    Private Sub getPlugins()
        Try
            Dim di As IO.DirectoryInfo = New IO.DirectoryInfo(Application.StartupPath & "\Plugins\")
            Dim aryFi As IO.FileInfo() = di.GetFiles("*.dll")
            Dim fi As IO.FileInfo
            Dim t() As System.Type
            For Each fi In aryFi
                ' Failures in one file are swallowed so the scan goes on. Examples are a native
                ' DLL that LoadFrom rejects, or a type that GetTypes cannot load.
                Try
                    'LoadFrom assembly and retrieve its exposed types
                    t = System.Reflection.Assembly.LoadFrom(fi.FullName).GetTypes
                    'Enumerate each type found in the assembly
                    For Each tp As Type In t
                        'Look for a specific interface
                        If Not (tp.GetInterface("Act.UI.IPlugin") Is Nothing) Then
                            'Interface found, so display the full assembly name
                            MessageBox.Show(fi.FullName & " is an ACT plugin that supports iPlugin interface.")
                        End If
                    Next
                Catch ex As Exception
                End Try
            Next
        Catch ex As Exception
            ' Reached when the folder itself cannot be listed, for example when Plugins does not
            ' exist.
            LogError.Write(ex, "getPlugins")
        End Try

    End Sub

    ''' <summary>
    ''' Runs only in the Full or Lite product modes. Or evaluates both comparisons.
    ''' </summary>
    Private Sub CustomViewsUpdateUI()
        If ProductMode = ProductMode.Full Or ProductMode = ProductMode.Lite Then
            ' Each update has its own Try, so a failure in the menus still lets the nav bar and
            ' the details view update. Each failure is logged under its own label.
            Try
                ImpactMenusUpdate()
            Catch ex As Exception
                LogError.Write(ex, "CustomViewsUpdateUI:ImpactMenusUpdate")
            End Try
            Try
                ImpactNavBarUpdate()
            Catch ex As Exception
                LogError.Write(ex, "CustomViewsUpdateUI:ImpactNavBarUpdate")
            End Try
            Try
                ImpactDetailsViewUpdate(False)
            Catch ex As Exception
                LogError.Write(ex, "CustomViewsUpdateUI:ImpactDetailsViewUpdate")
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Unlike the update path, this method has no error handling, so an exception propagates to the
    ''' caller. When that happens, the later removal steps are skipped.
    ''' </summary>
    Private Sub CustomViewsRemoveUI()
        'Remove the UI and remove the entity custom views leaving the core views Calendar, TaskList, OpportunityList
        ImpactMenusUpdate()
        ' The nav bar entries are removed first, then the detail-view tabs.
        ImpactNavBarRemove()
        ImpactDetailsViewRemoveTabs()
    End Sub

    ''' <summary>
    ''' Returns the current generic view of CurrentfrmViewGeneric whenever the array exists, without
    ''' checking that the form is in the array. If CurrentfrmViewGeneric is Nothing, the error is
    ''' logged and Nothing is returned.
    ''' </summary>
    Private Function GetActiveCustomView() As usrViewGeneric
        Try
            If CustomViewArray IsNot Nothing Then
                Return CurrentfrmViewGeneric.CurrentViewGeneric
            End If
        Catch ex As Exception
            LogError.Write(ex, "GetActiveCustomView")
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Calls LoadPreferences on the current view of each form in CustomViewArray. It returns
    ''' Nothing on every path. A single Try wraps the loop, so an exception from one form stops the
    ''' forms after it.
    ''' </summary>
    Private Function CustomViewsLoadPreferences() As usrViewGeneric
        Try
            If CustomViewArray IsNot Nothing Then
                For Each oForm As frmViewGeneric In CustomViewArray
                    oForm.CurrentViewGeneric.LoadPreferences()
                Next
            End If
        Catch ex As Exception
            LogError.Write(ex, "CustomViewsLoadPreferences")
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns the active view's entity name in upper case, for case-insensitive comparisons by
    ''' callers. It returns an empty string, never Nothing, when there is no active view or when an
    ''' exception such as a Nothing EntityName is caught.
    ''' </summary>
    Private Function GetActiveCustomViewName() As String
        Try
            Dim oView = GetActiveCustomView()
            If oView IsNot Nothing Then
                Return oView.EntityName.ToUpper
            Else
                Return String.Empty
            End If
        Catch ex As Exception
            LogError.Write(ex, "GetActiveCustomViewName")
        End Try
        Return String.Empty
    End Function

End Class
