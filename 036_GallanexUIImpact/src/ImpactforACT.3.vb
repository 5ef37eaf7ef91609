' Connects the Impact module to the ACT host. It attaches and detaches handlers on the host
' application, its application state, its activity manager and specific toolbar buttons. It
' replaces the stock Tools > Design Layouts items with its own routed copies and adds a
' Synchronize Now item for subscriber databases. A timer polls until the host navbar exists and
' then hooks its group clicks. The non-empty Addhandlers methods first call their Removehandlers
' partner, so calling them again does not stack duplicate handlers. Calendar view changes and
' calendar toolbar clicks are forwarded to UsrViewCalendar, and most failures are logged through
' LogError.Write rather than rethrown.
#Region " Imports "

Imports System.ComponentModel

Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.ACTAPPFunctions
Imports Gallanex.Common.Config
Imports Gallanex.Common.Data
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.Tables
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Views

Imports Gallanex.Common.WebService

Imports Act.UI
Imports Act.UI.Core
Imports Act.Framework

Imports System.IO
Imports System.Reflection

Imports Janus.Windows.GridEX
Imports Infragistics.Win.UltraWinExplorerBar
Imports Infragistics.Win

Imports Gallanex.UI.Toolkit.HookForms
Imports System.Data.SqlClient

#End Region

''' --------------------------------------------------------------------------------- 
''' <summary>
''' Impact module
''' </summary>
''' --------------------------------------------------------------------------------- 
Partial Public Class ImpactforACT
    Implements Act.UI.IPlugin

    ''' <summary>
    ''' Fixed to Impact for this build of the plugin; AddMenus passes it to GetProductName to get
    ''' the text of the Tools menu entry.
    ''' </summary>
    Private Const PluginMode As GallanexEnumorators.PluginMode = GallanexEnumorators.PluginMode.Impact

    'TOOLBAR PLUGINS

    Private Sub tmrRefreshNavBar_tick(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The timer is switched off before any work, and each branch decides whether polling
        ' continues. Trace: the first tick with no navbar re-enables the timer and leaves. The
        ' tick that finds the navbar attaches its handlers and re-enables the timer. The next tick
        ' takes the Else branch and leaves the timer off.
        Try

            'once the result is returned, disable the timer
            tmrRefreshNavBar.Enabled = False

            ' UltraExplorerBar is a shared field, and Nothing means the host navbar has not been
            ' located yet, so the lookup by control name runs only until it succeeds.
            If UltraExplorerBar Is Nothing Then

                'try finding the navbar
                UltraExplorerBar = CType(ACTAPPFunctions.FindControl("ultraExplorerBar1", HostApplication), Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar)

                'not found yet, so search again on the next tick
                If UltraExplorerBar Is Nothing Then
                    ' Re-enabling before Exit Sub keeps the search going on later ticks until the
                    ' host has created the navbar.
                    tmrRefreshNavBar.Enabled = True
                    Exit Sub
                End If

                ' add handler for current views and splitting of navbars

                AddHandler UltraExplorerBar.GroupClick, AddressOf ImpactforACT_UltraExplorerBar_GroupClick
                ' These two handlers are added without a prior RemoveHandler, so they are attached
                ' once per pass through this branch. The branch only runs while the field is still
                ' Nothing.
                AddHandler UltraExplorerBar.VisibleChanged, AddressOf UltraExplorerBar_VisibleChanged

                're-enable the timer
                tmrRefreshNavBar.Enabled = True

                'Remove existing handlers and add new handlers to prevent the double adding on startup (because timer is restarted)
                'HANDLER: When a navbar heading is clicked, ensure correct navbar heading is selected
                RemoveHandler UltraExplorerBar.GroupClick, AddressOf ImpactNavBar_GroupClick
                ' Removing before adding means ImpactNavBar_GroupClick is attached exactly once,
                ' even if this branch runs more than once while the timer restarts. RemoveHandler
                ' on a delegate that is not attached does nothing.
                AddHandler UltraExplorerBar.GroupClick, AddressOf ImpactNavBar_GroupClick

                ' Runs only after the navbar has been found and its handlers attached.
                PreferencesSaved()

            Else


                'while painting refresh the navbar
                AddHandler UltraExplorerBar.Paint, AddressOf UltraExplorerBar_Paint

            End If


        Catch ex As Exception

            ' An exception leaves the timer in whatever state it had reached. A failure after the
            ' first line but before a re-enable stops the polling for good.
            LogError.Write(ex, "tmrRefreshNavBar_tick")

        End Try
    End Sub

#Region " ContactForm Handlers "

    ''' <summary>
    ''' CommandID is not used. The sync command runs first, then a prompt is shown. Once the prompt
    ''' returns OK, the method waits for the sync to end, starts the restart helper if it exists,
    ''' and closes ACT.
    ''' </summary>
    Public Sub SynchronizeNow_gallanex(ByVal CommandID As String)

        Try

            'open act sub-options dialog
            HostApplication.ExecuteCommand("act-ui://com.act/application/menu/file/synchronizenow")

            If MessageBox.Show("ACT! needs to be restarted when synchronization is completed for Impact changes to be applied." & ControlChars.Cr & ControlChars.Cr & _
                "Click [OK] to restart when sync is complete.", "Gallanex.UI.Impact", _
                MessageBoxButtons.OK, MessageBoxIcon.Information) = DialogResult.OK Then

                'wait while the database synchs
                While HostApplication.ApplicationState.DatabaseSyncIsActive
                    ' Both outcomes of this inner If do nothing. The loop simply shows the prompt
                    ' again each time the user dismisses it, and re-checks DatabaseSyncIsActive
                    ' between prompts, so it ends only when the host reports the sync finished.
                    If MessageBox.Show("ACT! is still syncing!" & ControlChars.Cr & ControlChars.Cr & _
                        "ACT! needs to be restarted when synchronization is completed for Impact changes to be applied." & ControlChars.Cr & ControlChars.Cr & _
                        "Click [OK] to restart when sync is complete.", "Gallanex.UI.Impact", _
                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation) = DialogResult.OK Then
                    End If
                End While

                'get path of application
                Dim ApplicationtoRun As String = Application.StartupPath & "\Plugins\Gallanex.Common.RestartACT.v4.exe"
                ' The helper is looked for under the Plugins folder next to the host executable.
                ' If it is absent, ACT still exits below but is not restarted.
                If File.Exists(ApplicationtoRun) Then Process.Start(ApplicationtoRun)

                ' Exit is sent through the host's own menu command, so ACT follows its normal
                ' shutdown path.
                HostApplication.ExecuteCommand("act-ui://com.act/application/menu/file/exit")

            End If

        Catch ex As Exception

            LogError.Write(ex, "SynchronizeNow_gallanex")

        End Try
    End Sub

    ''' <summary>
    ''' Maps each _gallanex command ID to the stock designer command hidden in
    ''' AddhandlersToolkit. Impact detail tabs are removed before the designer opens. The
    ''' customtable ID and any unmatched ID run no command.
    ''' </summary>
    Public Sub OpenACTDesigner(ByVal CommandID As String)
        Try

            ImpactDetailsViewRemoveTabs()

            Select Case CommandID
                Case "act-ui://com.act/application/menu/tools/designlayouts/contact_gallanex"
                    HostApplication.ExecuteCommand("act-ui://com.act/application/menu/tools/designlayouts/contact")
                Case "act-ui://com.act/application/menu/tools/designlayouts/group_gallanex"
                    HostApplication.ExecuteCommand("act-ui://com.act/application/menu/tools/designlayouts/group")
                Case "act-ui://com.act/application/menu/tools/designlayouts/company_gallanex"
                    HostApplication.ExecuteCommand("act-ui://com.act/application/menu/tools/designlayouts/company")
                Case "act-ui://com.act/application/menu/tools/designlayouts/opportunity_gallanex"
                    HostApplication.ExecuteCommand("act-ui://com.act/application/menu/tools/designlayouts/opportunity")
                Case "act-ui://com.act/application/menu/tools/designlayouts/customtable_gallanex"
            End Select

        Catch ex As Exception
            LogError.Write(ex, "OpenACTDesigner")
        End Try


    End Sub

#End Region


#Region " MENUS and appstate loading and closing "

#Region " ADD REMOVE HANDLERS "

    ''' <summary>
    ''' Starts by removing every handler it is about to add, so calling it repeatedly leaves one
    ''' copy of each.
    ''' </summary>
    Private Sub AddhandlersToolkit()

        'remove handlers
        Me.RemovehandlersToolkit()

        'add handlers

        If AllowCustonContactForm Then

            ' The window hooks are installed only when AllowCustonContactForm is set.
            ' RemovehandlersToolkit checks the same flag before detaching, so the flag must not
            ' change between the two calls or the WindowActivated handler stays attached.
            ACTHooks.Install()

            AddHandler ACTHooks.WindowActivated, AddressOf ACTWindowActivated

        End If

        ' Attached without a log-on check. RemovehandlersToolkit only detaches it while
        ' HostFramework.IsLoggedOn is true.
        AddHandler HostFramework.Activities.ActivityCleared, AddressOf ActivityCleared

        AddHandler HostApplication.CurrentViewChanged, AddressOf HostApplication_CurrentViewChanged
        AddHandler HostApplication.ViewLoaded, AddressOf HostApplication_ViewLoaded

        ' These four layout events are detached as the same set in RemovehandlersToolkit; keep the
        ' two lists matched when adding one.
        AddHandler HostApplication.ApplicationState.LayoutChanged, AddressOf ACTAppState_LayoutChanged
        AddHandler HostApplication.ApplicationState.LayoutChanging, AddressOf ACTAppState_LayoutChanging
        AddHandler HostApplication.ApplicationState.LayoutLoaded, AddressOf ACTAppState_LayoutLoaded
        AddHandler HostApplication.ApplicationState.LayoutLoading, AddressOf ACTAppState_LayoutLoading

        'add new menus Version 4 Designers
        'remove older designer menus from Tools -> Design Layouts

        HideMenuItem("act-ui://com.act/application/menu/tools/designlayouts/contact", HostApplication)
        ' The stock items are hidden, not removed, so RemovehandlersToolkit can show them
        ' again. The _gallanex items added below route to OpenACTDesigner, which still runs
        ' these same commands.
        HideMenuItem("act-ui://com.act/application/menu/tools/designlayouts/group", HostApplication)
        HideMenuItem("act-ui://com.act/application/menu/tools/designlayouts/company", HostApplication)
        HideMenuItem("act-ui://com.act/application/menu/tools/designlayouts/opportunity", HostApplication)


        ' Each new ID is the stock ID with _gallanex appended, and OpenACTDesigner matches these
        ' exact strings. Renaming an item here needs the same change in its Select Case, or the
        ' menu item will run nothing.
        AddMenuItem("act-ui://com.act/application/menu/tools/designlayouts/contact_gallanex", "Contact", AddressOf OpenACTDesigner, HostApplication, 0, False, Nothing)
        AddMenuItem("act-ui://com.act/application/menu/tools/designlayouts/group_gallanex", "Groups", AddressOf OpenACTDesigner, HostApplication, 0, False, Nothing)
        AddMenuItem("act-ui://com.act/application/menu/tools/designlayouts/company_gallanex", "Company", AddressOf OpenACTDesigner, HostApplication, 0, False, Nothing)
        AddMenuItem("act-ui://com.act/application/menu/tools/designlayouts/opportunity_gallanex", "Opportunity", AddressOf OpenACTDesigner, HostApplication, 0, False, Nothing)


        'SYNCHNOW MENU
        If HostFramework.ActDatabase.IsSubscriber Then
            ' Added only for subscriber databases and routed to SynchronizeNow_gallanex, which
            ' ignores the command ID it receives.
            AddMenuItem("act-ui://com.act/application/menu/file/synchronize/synchronizenow_gallanex", "Synchronize Now and Update Impact...", AddressOf SynchronizeNow_gallanex, HostApplication, 1, False, Gallanex.Common.Utilities.Images.GetEmbeddedIcon("Gallanex.UI.Impact.ico"))
        End If

        Try

        Catch ex As Exception

        End Try

    End Sub

    ''' --------------------------------------------------------------------------------- 
    ''' <summary>
    ''' Removes the current form handlers events, reinstates the act hooks
    ''' </summary>
    ''' --------------------------------------------------------------------------------- 
    Friend Sub RemovehandlersToolkit()

        ' ActivityCleared is detached only while a user is logged on, since it hangs off
        ' HostFramework.Activities.
        If HostFramework.IsLoggedOn Then
            RemoveHandler HostFramework.Activities.ActivityCleared, AddressOf ActivityCleared
        End If

        RemoveHandler HostApplication.CurrentViewChanged, AddressOf HostApplication_CurrentViewChanged
        RemoveHandler HostApplication.ViewLoaded, AddressOf HostApplication_ViewLoaded

        'remove the toolkitICommand message-process hooks for all the other forms
        If AllowCustonContactForm Then
            ' Gated by the same AllowCustonContactForm check that decided whether the handler was
            ' attached.
            RemoveHandler ACTHooks.WindowActivated, AddressOf ACTWindowActivated 'all forms active
        End If

        RemoveHandler HostApplication.ApplicationState.LayoutChanged, AddressOf ACTAppState_LayoutChanged
        RemoveHandler HostApplication.ApplicationState.LayoutChanging, AddressOf ACTAppState_LayoutChanging
        RemoveHandler HostApplication.ApplicationState.LayoutLoaded, AddressOf ACTAppState_LayoutLoaded
        RemoveHandler HostApplication.ApplicationState.LayoutLoading, AddressOf ACTAppState_LayoutLoading

        'show the old menus and remove the new menus
        ShowMenuItem("act-ui://com.act/application/menu/tools/designlayouts/contact", HostApplication)
        ShowMenuItem("act-ui://com.act/application/menu/tools/designlayouts/group", HostApplication)
        ShowMenuItem("act-ui://com.act/application/menu/tools/designlayouts/company", HostApplication)
        ShowMenuItem("act-ui://com.act/application/menu/tools/designlayouts/opportunity", HostApplication)

        ' The stock items were only hidden, so the lines above make them visible again. The
        ' _gallanex copies are deleted outright, which returns Design Layouts to its stock state.
        RemoveMenuItem("act-ui://com.act/application/menu/tools/designlayouts/contact_gallanex", HostApplication)
        RemoveMenuItem("act-ui://com.act/application/menu/tools/designlayouts/group_gallanex", HostApplication)
        RemoveMenuItem("act-ui://com.act/application/menu/tools/designlayouts/company_gallanex", HostApplication)
        RemoveMenuItem("act-ui://com.act/application/menu/tools/designlayouts/opportunity_gallanex", HostApplication)

        'STOP TIMER
        RemoveHandler tmrRefreshNavBar.Tick, AddressOf tmrRefreshNavBar_tick
        ' With the Tick handler detached, re-enabling the timer later no longer reaches
        ' tmrRefreshNavBar_tick. Disabling it also stops further ticks.
        tmrRefreshNavBar.Enabled = False

    End Sub

#End Region

#Region " ACT DETAIL FORM TOOLKIT Form CBT Session Hooks "

    ''' <summary>
    ''' Runs for every window the hooks report as activated. The handle is resolved to a managed
    ''' control, and windows that are not WinForms controls come back as Nothing and are ignored.
    ''' </summary>
    Private Sub ACTWindowActivated(ByVal sender As Object, ByVal e As Gallanex.UI.Toolkit.HookForms.ACTEventArgs)

        'when a form is activated, get it
        'not every ACT form will be an ActUI form - hence the control.fromhandle

        Dim curr As Cursor = Cursor.Current

        Try

            Dim ctl As Object
            ctl = Control.FromHandle(e.Handle)

            If ctl Is Nothing Then Exit Sub

            'trap if the error classname string is too small
            If ctl.ToString.Substring(0, 21) = "Act.UI.ActApplication" Then
                ' The host main window's string begins with "Act.UI.ActApplication" (21
                ' characters) and is skipped. A control whose ToString is shorter than 21
                ' characters makes Substring throw, which lands in the outer Catch and is logged.
                Exit Sub
            End If


            If TypeOf ctl Is Form Then

                ' ctl is declared as Object, so .name is resolved late at run time.
                Dim strControlName As String = ctl.name

                'This code removes the odd chrs appended to the control name
                'Issue: When a form is opened as a dialog after the second
                'time this error occurs "30003 Invalid window handle"
                Try
                    ' Form.ToString returns the type name followed by ", Text: " and the caption.
                    ' For example, "Act.UI.Contacts.SecondaryContactForm, Text: Contact" becomes
                    ' "Act.UI.Contacts.SecondaryContactForm". Without a comma, the control's Name
                    ' is kept.
                    If Not ctl.ToString.IndexOf(",") = -1 Then
                        strControlName = ctl.ToString.Substring(0, ctl.ToString.IndexOf(","))
                    End If
                Catch ex As Exception

                End Try

                'WINDOW EXCLUDES - INCLUDES
                Select Case strControlName

                    Case "Act.UI.SchedDialogOwnerEdit"

                    Case "Act.Shared.Windows.Forms.GenericComboBoxDropDownArea"


                    Case "Act.UI.Contacts.SecondaryContactForm"


                End Select

            End If

            ctl = Nothing
        Catch ex As Exception
            LogError.Write(ex, "Impact:ACTWindowActivated")
        End Try

    End Sub

#End Region

#End Region


#Region " CALENDAR HANDLERS "

#Region " ADD REMOVE HANDLERS "

    ''' <summary>
    ''' Removes its own handlers first, then hooks the five calendar view events and up to five
    ''' calendar toolbar buttons. Each button is stored in a field so RemovehandlersCalendar can
    ''' detach the same instance later.
    ''' </summary>
    Private Sub AddhandlersCalendar()

        'remove handlers
        Me.RemovehandlersCalendar()

        ' All five view events go to one handler, which reads the current mode from the calendar
        ' view itself instead of from event arguments.
        If Not HostApplication.UIActivityManager Is Nothing Then
            AddHandler HostApplication.UIActivityManager.OnViewDayCalendar, AddressOf HostApplication_CurrentCalendarViewChanged
            AddHandler HostApplication.UIActivityManager.OnViewMonthCalendar, AddressOf HostApplication_CurrentCalendarViewChanged
            AddHandler HostApplication.UIActivityManager.OnViewToday, AddressOf HostApplication_CurrentCalendarViewChanged
            AddHandler HostApplication.UIActivityManager.OnViewWeekCalendar, AddressOf HostApplication_CurrentCalendarViewChanged
            AddHandler HostApplication.UIActivityManager.OnViewWorkWeekCalendar, AddressOf HostApplication_CurrentCalendarViewChanged
        End If

        'add toolbar events and assign buttons
        tbACTCalendarCalendarToday = GetToolBarinACT("CALENDARTOOLBAR", "act-ui://com.act/application/menu/view/calendartoday", HostApplication)
        ' The toolbar is looked up by two spellings, without and then with a space. The first
        ' lookup that returns a button wins, and a button found under neither name is left
        ' unhooked.
        If tbACTCalendarCalendarToday Is Nothing Then
            tbACTCalendarCalendarToday = GetToolBarinACT("CALENDAR TOOLBAR", "act-ui://com.act/application/menu/view/calendartoday", HostApplication)
        End If
        If Not tbACTCalendarCalendarToday Is Nothing Then
            AddHandler tbACTCalendarCalendarToday.Click, AddressOf tbACTCalendarToday_Click
        End If

        tbACTCalendarMoveFoward = GetToolBarinACT("CALENDARTOOLBAR", "act-ui://com.act/application/menu/view/next", HostApplication)
        If tbACTCalendarMoveFoward Is Nothing Then
            tbACTCalendarMoveFoward = GetToolBarinACT("CALENDAR TOOLBAR", "act-ui://com.act/application/menu/view/next", HostApplication)
        End If
        If Not tbACTCalendarMoveFoward Is Nothing Then
            AddHandler tbACTCalendarMoveFoward.Click, AddressOf tbACTCalendarMoveFoward_Click
        End If

        tbACTCalendarMovePrevious = GetToolBarinACT("CALENDARTOOLBAR", "act-ui://com.act/application/menu/view/previous", HostApplication)
        If tbACTCalendarMovePrevious Is Nothing Then
            tbACTCalendarMovePrevious = GetToolBarinACT("CALENDAR TOOLBAR", "act-ui://com.act/application/menu/view/previous", HostApplication)
        End If
        If Not tbACTCalendarMovePrevious Is Nothing Then
            AddHandler tbACTCalendarMovePrevious.Click, AddressOf tbACTCalendarMovePrevious_Click
        End If


        ' Print and quick print are found the same way, each falling back to the spaced toolbar
        ' name.
        tbACTCalendarPrint = GetToolBarinACT("CALENDARTOOLBAR", "act-ui://com.act/application/menu/file/print", HostApplication)
        If tbACTCalendarPrint Is Nothing Then
            tbACTCalendarPrint = GetToolBarinACT("CALENDAR TOOLBAR", "act-ui://com.act/application/menu/file/print", HostApplication)
        End If
        If Not tbACTCalendarPrint Is Nothing Then
            AddHandler tbACTCalendarPrint.Click, AddressOf tbACTCalendarPrint_Click
        End If

        tbACTCalendarQuickPrint = GetToolBarinACT("CALENDARTOOLBAR", "act-ui://com.act/application/menu/file/printcurrentwindow", HostApplication)
        If tbACTCalendarQuickPrint Is Nothing Then
            tbACTCalendarQuickPrint = GetToolBarinACT("CALENDAR TOOLBAR", "act-ui://com.act/application/menu/file/printcurrentwindow", HostApplication)
        End If
        If Not tbACTCalendarQuickPrint Is Nothing Then
            AddHandler tbACTCalendarQuickPrint.Click, AddressOf tbACTCalendarQuickPrint_Click
        End If


    End Sub


    ''' <summary>
    ''' Detaches using the buttons stored by AddhandlersCalendar, not fresh lookups. If the toolbar
    ''' was rebuilt in between, the old button instances are the ones unhooked.
    ''' </summary>
    Private Sub RemovehandlersCalendar()

        If Not HostApplication.UIActivityManager Is Nothing Then
            RemoveHandler HostApplication.UIActivityManager.OnViewDayCalendar, AddressOf HostApplication_CurrentCalendarViewChanged
            RemoveHandler HostApplication.UIActivityManager.OnViewMonthCalendar, AddressOf HostApplication_CurrentCalendarViewChanged
            RemoveHandler HostApplication.UIActivityManager.OnViewToday, AddressOf HostApplication_CurrentCalendarViewChanged
            RemoveHandler HostApplication.UIActivityManager.OnViewWeekCalendar, AddressOf HostApplication_CurrentCalendarViewChanged
            RemoveHandler HostApplication.UIActivityManager.OnViewWorkWeekCalendar, AddressOf HostApplication_CurrentCalendarViewChanged
        End If

        If Not tbACTCalendarCalendarToday Is Nothing Then
            RemoveHandler tbACTCalendarCalendarToday.Click, AddressOf tbACTCalendarToday_Click
        End If

        If Not tbACTCalendarMoveFoward Is Nothing Then
            RemoveHandler tbACTCalendarMoveFoward.Click, AddressOf tbACTCalendarMoveFoward_Click
        End If

        If Not tbACTCalendarMovePrevious Is Nothing Then
            RemoveHandler tbACTCalendarMovePrevious.Click, AddressOf tbACTCalendarMovePrevious_Click

        End If

        If Not tbACTCalendarPrint Is Nothing Then
            RemoveHandler tbACTCalendarPrint.Click, AddressOf tbACTCalendarPrint_Click
        End If

        If Not tbACTCalendarQuickPrint Is Nothing Then
            RemoveHandler tbACTCalendarQuickPrint.Click, AddressOf tbACTCalendarQuickPrint_Click
        End If

    End Sub

#End Region

#End Region

#Region " TASKS HANDLERS "

    Private Sub AddhandlersTasks()

    End Sub

    Private Sub RemovehandlersTasks()


    End Sub


#End Region

#Region " CONTACTS HANDLERS "

#Region " ADD REMOVE HANDLERS "

    'CONTACT VIEW HANDLERS
    Private Sub AddhandlersContacts()

        'remove handlers
        RemovehandlersContacts()

        'add navigation commands to global toolbar

        tbACTContactListMoveFirst = GetToolBarinACT("CONTACT LIST TOOLBAR", "act-ui://com.act/custom/contactnav/start", HostApplication)
        ' Each button is hooked only if the contact list toolbar currently has it; a missing
        ' command leaves its field Nothing.
        If Not tbACTContactListMoveFirst Is Nothing Then
            AddHandler tbACTContactListMoveFirst.Click, AddressOf tbACTContactListMoveFirst_Click
        End If

        tbACTContactListMovePrevious = GetToolBarinACT("CONTACT LIST TOOLBAR", "act-ui://com.act/custom/contactnav/backward", HostApplication)
        If Not tbACTContactListMovePrevious Is Nothing Then
            AddHandler tbACTContactListMovePrevious.Click, AddressOf tbACTContactListMovePrevious_Click
        End If

        tbACTContactListMoveFoward = GetToolBarinACT("CONTACT LIST TOOLBAR", "act-ui://com.act/custom/contactnav/forward", HostApplication)
        If Not tbACTContactListMoveFoward Is Nothing Then
            AddHandler tbACTContactListMoveFoward.Click, AddressOf tbACTContactListMoveFoward_Click
        End If

        tbACTContactListMoveLast = GetToolBarinACT("CONTACT LIST TOOLBAR", "act-ui://com.act/custom/contactnav/end", HostApplication)
        If Not tbACTContactListMoveLast Is Nothing Then
            AddHandler tbACTContactListMoveLast.Click, AddressOf tbACTContactListMoveLast_Click
        End If

        tbACTContactListCustomizeColumns = GetToolBarinACT("CONTACT LIST TOOLBAR", "act-ui://com.act/application/menu/tools/customize/columns", HostApplication)
        If Not tbACTContactListCustomizeColumns Is Nothing Then
            AddHandler tbACTContactListCustomizeColumns.Click, AddressOf ttbACTContactListCustomizeColumns_Click
        End If

        tbACTContactListExportToExcel = GetToolBarinACT("CONTACT LIST TOOLBAR", "act-ui://com.act/application/menu/tools/exportexcel", HostApplication)
        If Not tbACTContactListExportToExcel Is Nothing Then
            AddHandler tbACTContactListExportToExcel.Click, AddressOf tbACTContactListExportToExcel_Click
        End If

        tbACTContactListQuickPrint = GetToolBarinACT("CONTACT LIST TOOLBAR", "act-ui://com.act/application/menu/file/printcurrentwindow", HostApplication)
        If Not tbACTContactListQuickPrint Is Nothing Then
            AddHandler tbACTContactListQuickPrint.Click, AddressOf tbACTContactListQuickPrint_Click
        End If


    End Sub

    ''' <summary>
    ''' Unlike the calendar version, this looks each button up again and overwrites the fields, so
    ''' the handlers are removed from whichever button instance the toolbar holds now. Removing a
    ''' handler that was never attached does nothing.
    ''' </summary>
    Private Sub RemovehandlersContacts()

        'remove navigation commands from global toolbar

        tbACTContactListMoveFirst = GetToolBarinACT("CONTACT LIST TOOLBAR", "act-ui://com.act/custom/contactnav/start", HostApplication)
        If Not tbACTContactListMoveFirst Is Nothing Then
            RemoveHandler tbACTContactListMoveFirst.Click, AddressOf tbACTContactListMoveFirst_Click
        End If

        tbACTContactListMovePrevious = GetToolBarinACT("CONTACT LIST TOOLBAR", "act-ui://com.act/custom/contactnav/backward", HostApplication)
        If Not tbACTContactListMovePrevious Is Nothing Then
            RemoveHandler tbACTContactListMovePrevious.Click, AddressOf tbACTContactListMovePrevious_Click
        End If

        tbACTContactListMoveFoward = GetToolBarinACT("CONTACT LIST TOOLBAR", "act-ui://com.act/custom/contactnav/forward", HostApplication)
        If Not tbACTContactListMoveFoward Is Nothing Then
            RemoveHandler tbACTContactListMoveFoward.Click, AddressOf tbACTContactListMoveFoward_Click
        End If

        tbACTContactListMoveLast = GetToolBarinACT("CONTACT LIST TOOLBAR", "act-ui://com.act/custom/contactnav/end", HostApplication)
        If Not tbACTContactListMoveLast Is Nothing Then
            RemoveHandler tbACTContactListMoveLast.Click, AddressOf tbACTContactListMoveLast_Click
        End If

        tbACTContactListCustomizeColumns = GetToolBarinACT("CONTACT LIST TOOLBAR", "act-ui://com.act/application/menu/tools/customize/columns", HostApplication)
        If Not tbACTContactListCustomizeColumns Is Nothing Then
            RemoveHandler tbACTContactListCustomizeColumns.Click, AddressOf ttbACTContactListCustomizeColumns_Click
        End If

        tbACTContactListExportToExcel = GetToolBarinACT("CONTACT LIST TOOLBAR", "act-ui://com.act/application/menu/tools/exportexcel", HostApplication)
        If Not tbACTContactListExportToExcel Is Nothing Then
            RemoveHandler tbACTContactListExportToExcel.Click, AddressOf tbACTContactListExportToExcel_Click
        End If

        tbACTContactListQuickPrint = GetToolBarinACT("CONTACT LIST TOOLBAR", "act-ui://com.act/application/menu/file/printcurrentwindow", HostApplication)
        If Not tbACTContactListQuickPrint Is Nothing Then
            RemoveHandler tbACTContactListQuickPrint.Click, AddressOf tbACTContactListQuickPrint_Click

        End If
    End Sub

#End Region

#End Region

#Region " OPPORTUNITIES HANDLERS "

#Region " ADD REMOVE HANDLERS "


    'OPPORTUNITY VIEW HANDLERS
    Private Sub AddhandlersOpportunities()

    End Sub

    Private Sub RemovehandlersOpportunities()


    End Sub


#End Region

#End Region

#Region " COMPANIES HANDLERS "

#Region " ADD REMOVE HANDLERS "

    'COMPANY VIEW HANDLERS
    Private Sub AddhandlersCompanies()

    End Sub
    Private Sub RemovehandlersCompanies()

    End Sub

#End Region

#End Region

#Region " GROUP HANDLERS "

#Region " ADD REMOVE HANDLERS "

    Private Sub AddhandlersGroups()

    End Sub

    Private Sub RemovehandlersGroups()

    End Sub

#End Region

#End Region

    ''' --------------------------------------------------------------------------------- 
    ''' <summary>
    ''' Add custom menus
    ''' </summary>
    ''' --------------------------------------------------------------------------------- 
    Friend Sub AddMenus()

        ' The icon and the product name, derived from PluginMode, make up the single Tools menu
        ' entry, which opens OpenAbout.
        Try

            Dim iconimage As Icon = Nothing
            iconimage = Gallanex.Common.Utilities.Images.GetEmbeddedIcon("Gallanex.UI.ImpactModule.ico")

            Dim strproductname As String = GallanexEnumorators.GetProductName(PluginMode)

            AddMenuItem("act-ui://com.act/application/menu/tools/IMPMenu", strproductname & "...", AddressOf OpenAbout, HostApplication, 0, True, iconimage)

            If ProductMode = GallanexEnumorators.ProductMode.Impact Or ProductMode = GallanexEnumorators.ProductMode.Synergist Then
            End If

        Catch ex As Exception
            LogError.Write(ex, "AddMenus")
        End Try

    End Sub

    ''' --------------------------------------------------------------------------------- 
    ''' <summary>
    ''' Remove custom menus
    ''' </summary>
    ''' --------------------------------------------------------------------------------- 
    Friend Sub RemoveMenus()

        ' ImpactMenusRemove runs first to reset the toolbar. Each menu ID is then removed from the
        ' host, and ContactUIManager restores window menu text only when it exists.
        Try

            'RESET TOOLBAR
            ImpactMenusRemove()

            RemoveMenuItem("act-ui://com.act/application/menu/tools/IMPMenu", HostApplication)

            'TOP LEVEL MENU - FILE OPTIONS
            RemoveMenuItem("act-ui://com.act/application/menu/file/ImportIntoCustomTables", HostApplication)

            'TOP LEVEL MENU - TOOLS OPTIONS
            RemoveMenuItem("act-ui://com.act/application/menu/tools/DURKINdefinetablesfields", HostApplication)

            'TOP LEVEL MENU - LOOKUP OPTIONS
            RemoveMenuItem("act-ui://com.act/application/menu/lookup/IntelliFind", HostApplication)

            'TOP LEVEL MENU - WINDOW OPTIONS
            If Not ContactUIManager Is Nothing Then ContactUIManager.ChangeMenuText(HostApplication, HostFramework, "ALL", True)


        Catch ex As Exception
            LogError.Write(ex, "RemoveMenus")
        End Try

    End Sub


    ''' <summary>
    ''' If the calendar is floated or detached, the view mode is left alone.
    ''' </summary>
    Friend Sub HostApplication_CurrentCalendarViewChanged()

        'dont reset anything if the calendar is set to float or detach
        Try
            ' The comparison ignores case, so "true" and "True" both stop here. If GetValue
            ' returns Nothing, ToString throws, the error is logged, and the mode switch below
            ' still runs.
            If PreferencesCalendar.GetValue("FormFloat").ToString.ToUpper = "TRUE" Then Exit Sub
        Catch ex As Exception
            LogError.Write(ex, "ACTAPP_CurrentCalendarViewChanged:FirstVisibleTime")
        End Try

        Try
            ' Four host modes map to UsrViewCalendar modes, with WORKWEEK going to WorksWeek. Any
            ' other mode matches no Case and leaves the custom calendar as it was.
            Select Case HostApplication.UIActivityManager.GetCalendarView.ViewMode

                Case Act.UI.CalendarViewMode.DAY
                    UsrViewCalendar.setScheduleMode(Gallanex.Common.Views.UsrViewCalendar.ScheduleMode.Day, True)

                Case Act.UI.CalendarViewMode.MONTH
                    UsrViewCalendar.setScheduleMode(Gallanex.Common.Views.UsrViewCalendar.ScheduleMode.Month, True)

                Case Act.UI.CalendarViewMode.WEEK
                    UsrViewCalendar.setScheduleMode(Gallanex.Common.Views.UsrViewCalendar.ScheduleMode.Week, True)

                Case Act.UI.CalendarViewMode.WORKWEEK
                    UsrViewCalendar.setScheduleMode(Gallanex.Common.Views.UsrViewCalendar.ScheduleMode.WorksWeek, True)

            End Select

        Catch ex As System.Exception
            LogError.Write(ex, "HostApplication_CurrentCalendarViewChanged")
        End Try

    End Sub

    ''' <summary>
    ''' Calendar toolbar clicks are forwarded to the custom calendar and ignored while
    ''' UsrViewCalendar is Nothing.
    ''' </summary>
    Public Sub tbACTCalendarMoveFoward_Click(ByVal CommandBarControl As Object, ByVal e As System.EventArgs)
        If UsrViewCalendar IsNot Nothing Then UsrViewCalendar.MoveNext()
    End Sub

    Public Sub tbACTCalendarMovePrevious_Click(ByVal CommandBarControl As Object, ByVal e As System.EventArgs)
        If UsrViewCalendar IsNot Nothing Then UsrViewCalendar.MovePrevious()
    End Sub

    Public Sub tbACTCalendarToday_Click(ByVal CommandBarControl As Object, ByVal e As System.EventArgs)
        If UsrViewCalendar IsNot Nothing Then UsrViewCalendar.GoToToday()
    End Sub

End Class
