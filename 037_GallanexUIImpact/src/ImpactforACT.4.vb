' Part of the ImpactforACT plugin class that connects the plugin's own calendar and contact list
' views to the host application's toolbars, menus and calendar events. Each AddhandlersX routine
' first calls its RemovehandlersX partner, so calling it again never leaves a Click or view event
' attached twice. The toolbar fields, UsrViewCalendar, usrViewContactList, HostApplication and
' HostFramework are shared with the class's other parts. Host toolbar clicks and calendar view
' changes are forwarded to the custom calendar view, which mirrors the host's navigation and
' printing. AddMenus and RemoveMenus add and remove menu items by the same command URIs, so those
' strings must stay identical in both routines.
#Region "Imports"

Imports Gallanex.Common.Classes
Imports Act.Framework
Imports System.Data
Imports Act.Framework.ValueList
Imports Gallanex.Common.Views
Imports Act.UI
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.ImportEngine.v4
Imports Gallanex.Common.Utilities.v4
Imports System.Runtime.Remoting
Imports Act.Framework.CustomEntities
Imports Act.Framework.Contacts
Imports actcore = Act.Framework
Imports Act.UI.Core
Imports Gallanex.Common.Utilities.GallanexEnumorators

#End Region

Partial Public Class ImpactforACT
    Implements Act.UI.IPlugin

#Region " Enums Constants Variables "

#If False Then ' A repeat of PluginMode, built once from ImpactforACT.vb.
    Private Const PluginMode As GallanexEnumorators.PluginMode = Gallanex.Common.Utilities.GallanexEnumorators.PluginMode.ImpactforACT
#End If

#End Region

#Region " Window Handler "

#Region " Watch for Window Activation "

    ''' <summary>
    ''' Handles window activation reported by the toolkit hook. It turns the window handle into a
    ''' WinForms control and works out the control's type name; any failure, including a ToString
    ''' shorter than 21 characters, is caught and logged.
    ''' </summary>
    Private Sub ACTWindowActivated(ByVal sender As Object, ByVal e As Gallanex.UI.Toolkit.HookForms.ACTEventArgs)

        Dim MousePointer As System.Windows.Forms.Cursor = System.Windows.Forms.Cursor.Current


        Try

            ' Control.FromHandle returns Nothing for a handle that does not belong to a WinForms
            ' control in this process, so native or foreign windows skip all of the checks below.
            Dim ct As Object = Control.FromHandle(e.Handle)
            Dim ctName As String
            If Not ct Is Nothing Then

                ' "Act.UI.ActApplication" is exactly 21 characters long, so this compares a prefix
                ' of the control's text. Any control whose ToString is shorter than 21 characters
                ' makes Substring throw, which lands in the outer Catch.
                Select Case ct.ToString.Substring(0, 21)
                    Case "Act.UI.ActApplication"

                    Case Else
                        If TypeOf ct Is Form Then
                            ' Start from the control's Name. If a type name can be cut from
                            ' ToString, it replaces the Name.
                            ctName = ct.name
                            Try
                                ' A Form's ToString has the form "TypeName, Text: caption". For
                                ' example, "Act.UI.Contacts.SecondaryContactForm, Text: Contact"
                                ' becomes "Act.UI.Contacts.SecondaryContactForm", and that full
                                ' type name is what the Select Case below matches on.
                                If ct.ToString.IndexOf(",") <> -1 Then ctName = ct.ToString.Substring(0, ct.ToString.IndexOf(","))
                            Catch ex As Exception

                            End Try

                            Select Case ctName
                                Case "Act.UI.SchedDialogOwnerEdit"
                                Case "Act.Shared.Windows.Forms.GenericComboBoxDropDownArea"
                                Case "Act.UI.Contacts.SecondaryContactForm"
                            End Select

                        End If
                End Select

            End If

            ct = Nothing

        Catch ex As Exception

            LogError.Write(ex, "Impact:ACTWindowActivated")

        End Try

    End Sub

#End Region

#End Region

#Region " Handlers "

#Region " Calendar"
    ''' <summary>
    ''' Routes the host's five calendar view events to one handler and wires Click handlers to five
    ''' calendar toolbar buttons. The detach call comes first because .NET events are multicast, and
    ''' attaching the same handler twice would make each click run twice.
    ''' </summary>
    Private Sub AddhandlersCalendar()

        RemovehandlersCalendar()

        If HostApplication.UIActivityManager IsNot Nothing Then
            AddHandler HostApplication.UIActivityManager.OnViewDayCalendar, AddressOf HostApplication_CurrentCalendarViewChanged
            AddHandler HostApplication.UIActivityManager.OnViewMonthCalendar, AddressOf HostApplication_CurrentCalendarViewChanged
            AddHandler HostApplication.UIActivityManager.OnViewToday, AddressOf HostApplication_CurrentCalendarViewChanged
            AddHandler HostApplication.UIActivityManager.OnViewWeekCalendar, AddressOf HostApplication_CurrentCalendarViewChanged
            AddHandler HostApplication.UIActivityManager.OnViewWorkWeekCalendar, AddressOf HostApplication_CurrentCalendarViewChanged
        End If
        ' Each button is looked up first under the toolbar name "CALENDARTOOLBAR" and then under
        ' "CALENDAR TOOLBAR". A button found under neither name stays Nothing and gets no handler.
        tbACTCalendarCalendarToday = ACTAPPFunctions.GetToolBarinACT("CALENDARTOOLBAR", "act-ui://com.act/application/menu/view/calendartoday", HostApplication)
        If tbACTCalendarCalendarToday Is Nothing Then tbACTCalendarCalendarToday = ACTAPPFunctions.GetToolBarinACT("CALENDAR TOOLBAR", "act-ui://com.act/application/menu/view/calendartoday", HostApplication)
        If tbACTCalendarCalendarToday IsNot Nothing Then AddHandler tbACTCalendarCalendarToday.Click, AddressOf tbACTCalendarToday_Click
        tbACTCalendarMoveFoward = ACTAPPFunctions.GetToolBarinACT("CALENDARTOOLBAR", "act-ui://com.act/application/menu/view/next", HostApplication)
        If tbACTCalendarMoveFoward Is Nothing Then tbACTCalendarMoveFoward = ACTAPPFunctions.GetToolBarinACT("CALENDAR TOOLBAR", "act-ui://com.act/application/menu/view/next", HostApplication)
        If tbACTCalendarMoveFoward IsNot Nothing Then AddHandler tbACTCalendarMoveFoward.Click, AddressOf tbACTCalendarMoveFoward_Click

        tbACTCalendarMovePrevious = ACTAPPFunctions.GetToolBarinACT("CALENDARTOOLBAR", "act-ui://com.act/application/menu/view/previous", HostApplication)
        If tbACTCalendarMovePrevious Is Nothing Then tbACTCalendarMovePrevious = ACTAPPFunctions.GetToolBarinACT("CALENDAR TOOLBAR", "act-ui://com.act/application/menu/view/previous", HostApplication)
        If tbACTCalendarMovePrevious IsNot Nothing Then AddHandler tbACTCalendarMovePrevious.Click, AddressOf tbACTCalendarMovePrevious_Click

        tbACTCalendarPrint = ACTAPPFunctions.GetToolBarinACT("CALENDARTOOLBAR", "act-ui://com.act/application/menu/file/print", HostApplication)
        If tbACTCalendarPrint Is Nothing Then tbACTCalendarPrint = ACTAPPFunctions.GetToolBarinACT("CALENDAR TOOLBAR", "act-ui://com.act/application/menu/file/print", HostApplication)
        If tbACTCalendarPrint IsNot Nothing Then AddHandler tbACTCalendarPrint.Click, AddressOf tbACTCalendarPrint_Click

        tbACTCalendarQuickPrint = ACTAPPFunctions.GetToolBarinACT("CALENDARTOOLBAR", "act-ui://com.act/application/menu/file/printcurrentwindow", HostApplication)
        If tbACTCalendarQuickPrint Is Nothing Then tbACTCalendarQuickPrint = ACTAPPFunctions.GetToolBarinACT("CALENDAR TOOLBAR", "act-ui://com.act/application/menu/file/printcurrentwindow", HostApplication)
        If tbACTCalendarQuickPrint IsNot Nothing Then AddHandler tbACTCalendarQuickPrint.Click, AddressOf tbACTCalendarQuickPrint_Click

    End Sub
    ''' <summary>
    ''' Detaches using the controls stored in the fields by AddhandlersCalendar. RemoveHandler for a
    ''' delegate that is not attached does nothing, so this is harmless to run before any Add.
    ''' </summary>
    Private Sub RemovehandlersCalendar()
        If HostApplication.UIActivityManager IsNot Nothing Then
            RemoveHandler HostApplication.UIActivityManager.OnViewDayCalendar, AddressOf HostApplication_CurrentCalendarViewChanged
            RemoveHandler HostApplication.UIActivityManager.OnViewMonthCalendar, AddressOf HostApplication_CurrentCalendarViewChanged
            RemoveHandler HostApplication.UIActivityManager.OnViewToday, AddressOf HostApplication_CurrentCalendarViewChanged
            RemoveHandler HostApplication.UIActivityManager.OnViewWeekCalendar, AddressOf HostApplication_CurrentCalendarViewChanged
            RemoveHandler HostApplication.UIActivityManager.OnViewWorkWeekCalendar, AddressOf HostApplication_CurrentCalendarViewChanged
        End If

        If tbACTCalendarCalendarToday IsNot Nothing Then RemoveHandler tbACTCalendarCalendarToday.Click, AddressOf tbACTCalendarToday_Click
        If tbACTCalendarMoveFoward IsNot Nothing Then RemoveHandler tbACTCalendarMoveFoward.Click, AddressOf tbACTCalendarMoveFoward_Click
        If tbACTCalendarMovePrevious IsNot Nothing Then RemoveHandler tbACTCalendarMovePrevious.Click, AddressOf tbACTCalendarMovePrevious_Click
        If tbACTCalendarPrint IsNot Nothing Then RemoveHandler tbACTCalendarPrint.Click, AddressOf tbACTCalendarPrint_Click
        If tbACTCalendarQuickPrint IsNot Nothing Then RemoveHandler tbACTCalendarQuickPrint.Click, AddressOf tbACTCalendarQuickPrint_Click

    End Sub
#End Region

#Region " Tasks"
    Private Sub AddhandlersTasks()

    End Sub

    Private Sub RemovehandlersTasks()


    End Sub


#End Region

#Region " Contacts"
    ''' <summary>
    ''' Wires the contact list toolbar's navigation, column, Excel export and quick print buttons to
    ''' this class. Unlike the calendar, only the toolbar name "CONTACT LIST TOOLBAR" is tried.
    ''' </summary>
    Private Sub AddhandlersContacts()
        RemovehandlersContacts()

        tbACTContactListMoveFirst = ACTAPPFunctions.GetToolBarinACT("CONTACT LIST TOOLBAR", "act-ui://com.act/custom/contactnav/start", HostApplication)
        If tbACTContactListMoveFirst IsNot Nothing Then AddHandler tbACTContactListMoveFirst.Click, AddressOf tbACTContactListMoveFirst_Click

        tbACTContactListMovePrevious = ACTAPPFunctions.GetToolBarinACT("CONTACT LIST TOOLBAR", "act-ui://com.act/custom/contactnav/backward", HostApplication)
        If tbACTContactListMovePrevious IsNot Nothing Then AddHandler tbACTContactListMovePrevious.Click, AddressOf tbACTContactListMovePrevious_Click

        tbACTContactListMoveFoward = ACTAPPFunctions.GetToolBarinACT("CONTACT LIST TOOLBAR", "act-ui://com.act/custom/contactnav/forward", HostApplication)
        If tbACTContactListMoveFoward IsNot Nothing Then AddHandler tbACTContactListMoveFoward.Click, AddressOf tbACTContactListMoveFoward_Click

        tbACTContactListMoveLast = ACTAPPFunctions.GetToolBarinACT("CONTACT LIST TOOLBAR", "act-ui://com.act/custom/contactnav/end", HostApplication)
        If tbACTContactListMoveLast IsNot Nothing Then AddHandler tbACTContactListMoveLast.Click, AddressOf tbACTContactListMoveLast_Click

        tbACTContactListCustomizeColumns = ACTAPPFunctions.GetToolBarinACT("CONTACT LIST TOOLBAR", "act-ui://com.act/application/menu/tools/customize/columns", HostApplication)
        If tbACTContactListCustomizeColumns IsNot Nothing Then AddHandler tbACTContactListCustomizeColumns.Click, AddressOf ttbACTContactListCustomizeColumns_Click
        tbACTContactListExportToExcel = ACTAPPFunctions.GetToolBarinACT("CONTACT LIST TOOLBAR", "act-ui://com.act/application/menu/tools/exportexcel", HostApplication)
        If tbACTContactListExportToExcel IsNot Nothing Then AddHandler tbACTContactListExportToExcel.Click, AddressOf tbACTContactListExportToExcel_Click

        tbACTContactListQuickPrint = ACTAPPFunctions.GetToolBarinACT("CONTACT LIST TOOLBAR", "act-ui://com.act/application/menu/file/printcurrentwindow", HostApplication)
        If tbACTContactListQuickPrint IsNot Nothing Then AddHandler tbACTContactListQuickPrint.Click, AddressOf tbACTContactListQuickPrint_Click

    End Sub

    ''' <summary>
    ''' Unlike RemovehandlersCalendar, each button is looked up again before detaching, and the
    ''' fields are overwritten with the current result. If the host returns a different control
    ''' object than the one handlers were added to, the first one stays attached.
    ''' </summary>
    Private Sub RemovehandlersContacts()
        tbACTContactListMoveFirst = ACTAPPFunctions.GetToolBarinACT("CONTACT LIST TOOLBAR", "act-ui://com.act/custom/contactnav/start", HostApplication)
        If tbACTContactListMoveFirst IsNot Nothing Then RemoveHandler tbACTContactListMoveFirst.Click, AddressOf tbACTContactListMoveFirst_Click

        tbACTContactListMovePrevious = ACTAPPFunctions.GetToolBarinACT("CONTACT LIST TOOLBAR", "act-ui://com.act/custom/contactnav/backward", HostApplication)
        If tbACTContactListMovePrevious IsNot Nothing Then RemoveHandler tbACTContactListMovePrevious.Click, AddressOf tbACTContactListMovePrevious_Click

        tbACTContactListMoveFoward = ACTAPPFunctions.GetToolBarinACT("CONTACT LIST TOOLBAR", "act-ui://com.act/custom/contactnav/forward", HostApplication)
        If tbACTContactListMoveFoward IsNot Nothing Then RemoveHandler tbACTContactListMoveFoward.Click, AddressOf tbACTContactListMoveFoward_Click

        tbACTContactListMoveLast = ACTAPPFunctions.GetToolBarinACT("CONTACT LIST TOOLBAR", "act-ui://com.act/custom/contactnav/end", HostApplication)
        If tbACTContactListMoveLast IsNot Nothing Then RemoveHandler tbACTContactListMoveLast.Click, AddressOf tbACTContactListMoveLast_Click

        tbACTContactListCustomizeColumns = ACTAPPFunctions.GetToolBarinACT("CONTACT LIST TOOLBAR", "act-ui://com.act/application/menu/tools/customize/columns", HostApplication)
        If tbACTContactListCustomizeColumns IsNot Nothing Then RemoveHandler tbACTContactListCustomizeColumns.Click, AddressOf ttbACTContactListCustomizeColumns_Click

        tbACTContactListExportToExcel = ACTAPPFunctions.GetToolBarinACT("CONTACT LIST TOOLBAR", "act-ui://com.act/application/menu/tools/exportexcel", HostApplication)
        If tbACTContactListExportToExcel IsNot Nothing Then RemoveHandler tbACTContactListExportToExcel.Click, AddressOf tbACTContactListExportToExcel_Click

        tbACTContactListQuickPrint = ACTAPPFunctions.GetToolBarinACT("CONTACT LIST TOOLBAR", "act-ui://com.act/application/menu/file/printcurrentwindow", HostApplication)
        If tbACTContactListQuickPrint IsNot Nothing Then RemoveHandler tbACTContactListQuickPrint.Click, AddressOf tbACTContactListQuickPrint_Click

    End Sub
#End Region

#Region " Opportunities "

    Private Sub AddhandlersOpportunities()


    End Sub

    Private Sub RemovehandlersOpportunities()


    End Sub
#End Region

#Region " Companies "
    Private Sub AddhandlersCompanies()


    End Sub


    Private Sub RemovehandlersCompanies()


    End Sub

#End Region

#Region " Groups "
    Private Sub AddhandlersGroups()
    End Sub

    Private Sub RemovehandlersGroups()
    End Sub

#End Region

#End Region

#Region " Menus "

#Region " Add And Remove Menu Items "


    ''' <summary>
    ''' Adds the plugin's menu items. The About-style item under Tools, named from the product name
    ''' for PluginMode, is always added. The import and Define Custom Tables items are added only in
    ''' the ACTGranted or Demo product modes. Any exception, for example from a missing command bar,
    ''' is logged and stops the remaining steps.
    ''' </summary>
    Friend Sub AddMenus()

        Dim strPluginName As String
        Dim icon As System.Drawing.Icon
        Dim tb As Act.UI.Core.CommandBarControl

        Try
            icon = Nothing
            icon = Gallanex.Common.Utilities.Images.GetEmbeddedIcon("Gallanex.UI.Impact.ico")

            strPluginName = Gallanex.Common.Utilities.GallanexEnumorators.GetProductName(PluginMode)

            ACTAPPFunctions.AddMenuItem("act-ui://com.act/application/menu/tools/IMPMenu", strPluginName & "...", AddressOf OpenAbout, HostApplication, 0, True, icon)

            ' Or evaluates both comparisons. Product modes other than these two skip the custom
            ' table menu items entirely.
            If ProductMode = Gallanex.Common.Utilities.GallanexEnumorators.ProductMode.ACTGranted Or ProductMode = Gallanex.Common.Utilities.GallanexEnumorators.ProductMode.Demo Then

                If True Then
                    ACTAPPFunctions.AddMenuItem("act-ui://com.act/application/menu/file/ImportIntoCustomTables", "Import into custom tables...", AddressOf OpenImport, HostApplication, 7, True, icon)
                    ' Searches the Tools submenu of the "Connected Menus" bar so that Define
                    ' Custom Tables can be placed directly after the host's Define Fields entry.
                    tb = HostApplication.Explorer.CommandBarCollection("Connected Menus").ControlCollection("act-ui://com.act/application/menu/tools")
                    If tb IsNot Nothing Then
                        ' x counts the submenu entries before Define Fields. For example, if
                        ' Define Fields is the third entry, the loop exits with x = 2 and the new
                        ' item is inserted at position 3. If no entry has that command, the item
                        ' is not added at all.
                        Dim x As Integer = 0
                        For Each ctl As Act.UI.Core.CommandBarControl In tb.SubItems
                            If ctl.Command = "act-ui://com.act/application/menu/tools/definefields" Then
                                ACTAPPFunctions.AddMenuItem("act-ui://com.act/application/menu/tools/DURKINdefinetablesfields", "Define Custom Tables...", AddressOf openDefineTablesandFields, HostApplication, x + 1, False, icon)
                                ' The item is always added, but it is enabled only for users who
                                ' may modify the database structure, so other users see it greyed
                                ' out.
                                If ACTData.CanUserModifyDatabase(HostFramework) = False Then 'Determine if user can modify database
                                    HostApplication.Explorer.CommandBarCollection("Connected Menus").ControlCollection("act-ui://com.act/application/menu/tools/DURKINdefinetablesfields").Enabled = False
                                Else
                                    HostApplication.Explorer.CommandBarCollection("Connected Menus").ControlCollection("act-ui://com.act/application/menu/tools/DURKINdefinetablesfields").Enabled = True
                                End If
                                Exit For
                            End If
                            x = x + 1
                        Next
                    End If
                End If

            End If

        Catch ex As Exception
            LogError.Write(ex, "AddMenus")
        End Try

    End Sub


    ''' <summary>
    ''' Undoes AddMenus by removing items by the same command URIs. It also removes the IntelliFind
    ''' item, calls ImpactMenusRemove, and lets ContactUIManager restore its menu text when that
    ''' manager exists. Errors are logged, not raised.
    ''' </summary>
    Friend Sub RemoveMenus()

        Try
            ImpactMenusRemove()

            ACTAPPFunctions.RemoveMenuItem("act-ui://com.act/application/menu/tools/IMPMenu", HostApplication)
            ACTAPPFunctions.RemoveMenuItem("act-ui://com.act/application/menu/file/ImportIntoCustomTables", HostApplication)
            ACTAPPFunctions.RemoveMenuItem("act-ui://com.act/application/menu/tools/DURKINdefinetablesfields", HostApplication)
            ACTAPPFunctions.RemoveMenuItem("act-ui://com.act/application/menu/lookup/IntelliFind", HostApplication)

            If ContactUIManager IsNot Nothing Then ContactUIManager.ChangeMenuText(HostApplication, HostFramework, "ALL", True)
        Catch ex As Exception

            LogError.Write(ex, "RemoveMenus")

        End Try

    End Sub

#End Region

#End Region

#Region " Events  "

    ''' <summary>
    ''' Keeps the custom calendar's schedule mode in step with the host's calendar view after any of
    ''' the five view events attached in AddhandlersCalendar.
    ''' </summary>
    Friend Sub HostApplication_CurrentCalendarViewChanged(ByVal sender As Object, ByVal e As EventArgs)

        Try
            ' When the FormFloat calendar preference is "TRUE", in any letter case, the custom
            ' view is not synced. If reading the preference throws, the error is logged and
            ' syncing goes ahead.
            If PreferencesCalendar.GetValue("FormFloat").ToString.ToUpper = "TRUE" Then Exit Sub
        Catch ex As Exception
            LogError.Write(ex, "ACTAPP_CurrentCalendarViewChanged:FirstVisibleTime")
        End Try

        Try

            ' Maps the host view mode to the matching custom schedule mode, passing True as the
            ' second argument. A host mode not listed here leaves the custom calendar's mode
            ' unchanged.
            Select Case HostApplication.UIActivityManager.GetCalendarView().ViewMode

                Case CalendarViewMode.Day

                    UsrViewCalendar.setScheduleMode(Gallanex.Common.Views.UsrViewCalendar.ScheduleMode.DayView, True)

                Case CalendarViewMode.Month

                    UsrViewCalendar.setScheduleMode(Gallanex.Common.Views.UsrViewCalendar.ScheduleMode.MonthView, True)

                Case CalendarViewMode.Week

                    UsrViewCalendar.setScheduleMode(Gallanex.Common.Views.UsrViewCalendar.ScheduleMode.WeekView, True)

                Case CalendarViewMode.WorkWeek

                    UsrViewCalendar.setScheduleMode(Gallanex.Common.Views.UsrViewCalendar.ScheduleMode.WorkWeek, True)

            End Select

        Catch ex As Exception

            LogError.Write(ex, "HostApplication_CurrentCalendarViewChanged")

        End Try

    End Sub

#End Region

#Region " Toolbars "

    ''' <summary>
    ''' The navigation buttons forward straight to the custom calendar. When no custom calendar
    ''' exists, they do nothing here and only the host's own action runs.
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


    ''' <summary>
    ''' Creates the custom calendar view on demand, passing True, so printing works even before it
    ''' has been shown. It then opens a schedule print preview of that view. If creation still
    ''' leaves it Nothing, nothing happens.
    ''' </summary>
    Public Sub tbACTCalendarPrint_Click(ByVal CommandBarControl As Object, ByVal e As System.EventArgs)
        Try
            If UsrViewCalendar Is Nothing Then CreateCustomViewCalendarView(True)

            If UsrViewCalendar IsNot Nothing Then
                UsrViewCalendar.SchedulePrintPreview(UsrViewCalendar)
            Else


            End If
        Catch ex As Exception
            LogError.Write(ex, "tbACTCalendarPrint_Click")
        End Try

    End Sub
    ''' <summary>
    ''' Follows the same path as the Print button. Quick print also opens the print preview rather
    ''' than printing directly.
    ''' </summary>
    Public Sub tbACTCalendarQuickPrint_Click(ByVal CommandBarControl As Object, ByVal e As System.EventArgs)
        Try
            If UsrViewCalendar Is Nothing Then CreateCustomViewCalendarView(True)

            If UsrViewCalendar IsNot Nothing Then
                UsrViewCalendar.SchedulePrintPreview(UsrViewCalendar)
            Else


            End If
        Catch ex As Exception
            LogError.Write(ex, "tbACTCalendarQuickPrint_Click")
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Creates a new activity of the type the framework returns for index 1. It loads the two
    ''' custom entity managers the custom editor needs, picks an edit style, and then uses either
    ''' the host's scheduler or the plugin's editor. Afterwards it refreshes both task lists. Errors
    ''' are logged.
    ''' </summary>
    Public Sub mnuMeeting_Click(ByVal CommandID As String)

        Try
            Cursor.Current = Cursors.WaitCursor

            Dim OpportunitiesManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
            OpportunitiesManager = Gallanex.Common.Classes.CustomSubEntity.GetEntityManager(HostFramework, ACTData.GALLANEX_EXTENDED_ACTIVITY)
            Dim RelationManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
            RelationManager = Gallanex.Common.Classes.CustomSubEntity.GetEntityManager(HostFramework, ACTData.GALLANEX_RELATION_ENTITY_NAME)
            ' With no custom calendar yet, one is created only when the per-database MasterSwitch
            ' preference for the calendar view is "TRUE". Otherwise the host scheduler path below
            ' is used.
            If UsrViewCalendar Is Nothing Then
                Dim xTest As String = Preferences.GetValue(Preferences.CurrentDatabaseName & ".MasterSwitch.Act.UI.ICalendarView").ToString.ToUpper
                If xTest = "TRUE" Then CreateCustomViewCalendarView(True)
            End If

            If UsrViewCalendar IsNot Nothing Then
                Dim UsrViewCalendarActivity As DataSet = Nothing
                ' The edit style comes from the calendar activity types XML, looked up by the name
                ' of activity type 1.
                UsrViewCalendarActivity = Activities.LoadActivityTypesFromXML(HostFramework, Preferences.xmlFileNameCalendarTypesEditForm, True)
                Dim style As Activities.EditStyle
                style = Activities.GetEditStyle(UsrViewCalendarActivity, HostFramework.Activities.GetActivityType(1).Name)
                ' Calendars in the day or week NewForm modes always use the Impact editor. Holding
                ' Ctrl and Alt is checked after this and overrides it, forcing the host's own
                ' dialog.
                If UsrViewCalendar.EntityViewMode = EntityViewMode.CalendarViewDay_NewForm Or UsrViewCalendar.EntityViewMode = EntityViewMode.CalendarViewWeek_NewForm Then style = Activities.EditStyle.Impact

                If My.Computer.Keyboard.CtrlKeyDown And My.Computer.Keyboard.AltKeyDown Then style = Activities.EditStyle.ACT

                If style = Activities.EditStyle.ACT Then
                    ' And evaluates both operands, so CurrentViewName is read even when
                    ' usrViewContactList is Nothing. Adding a member access on usrViewContactList
                    ' to the second operand would throw in that case. The selected contacts are
                    ' passed only when the contact list view is current.
                    If Not usrViewContactList Is Nothing And HostApplication.CurrentViewName = "Act.UI.IContactListView" Then
                        Dim x As ContactList = usrViewContactList.GetContactListSelected
                        HostApplication.UIActivityManager.ScheduleNewActivity(HostFramework.Activities.GetActivityType(1), x)
                    Else
                        HostApplication.UIActivityManager.ScheduleNewActivity(HostFramework.Activities.GetActivityType(1))
                    End If
                Else

                    ' This branch does not check the current view. Whenever a custom contact list
                    ' exists, its selected contacts are used as multiple entities. Otherwise the
                    ' activity is tied to the host's current contact with the calendar's data
                    ' mode.
                    If usrViewContactList IsNot Nothing Then
                        Dim cl As ContactList = usrViewContactList.GetContactListSelected
                        Activities.NewActivity(HostApplication, HostFramework, GallanexEnumorators.EntityDataMode.MultiplesEntities, HostFramework.Activities.GetActivityType(1), style, OpportunitiesManager, RelationManager, cl)
                    Else
                        Activities.NewActivity(HostApplication, HostFramework, UsrViewCalendar.EntityDataMode, HostFramework.Activities.GetActivityType(1), HostApplication.ApplicationState.CurrentContact, "", style, OpportunitiesManager, RelationManager)
                    End If
                End If
            Else
                ' Without a custom calendar, the host scheduler is used, following the same
                ' contact list rule as the ACT edit style branch above.
                If Not usrViewContactList Is Nothing And HostApplication.CurrentViewName = "Act.UI.IContactListView" Then
                    Dim x As ContactList = usrViewContactList.GetContactListSelected
                    HostApplication.UIActivityManager.ScheduleNewActivity(HostFramework.Activities.GetActivityType(1), x)
                Else
                    HostApplication.UIActivityManager.ScheduleNewActivity(HostFramework.Activities.GetActivityType(1))
                End If
            End If

            ' Both lists are refreshed after every path so that the new activity appears in
            ' whichever custom views are open.
            If Not UsrViewCalendar Is Nothing Then UsrViewCalendar.RefreshTaskList(True)
            If Not UsrViewTaskList Is Nothing Then UsrViewTaskList.RefreshTaskList()
        Catch ex As Exception

            LogError.Write(ex, "mnuMeeting_Click")

        End Try

    End Sub

End Class
