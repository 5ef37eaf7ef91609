' Wires the plugin into the host application's user interface by attaching and detaching handlers
' on host events and toolbar buttons, adding and removing menu items, and forwarding calendar
' toolbar actions to the custom calendar view held in UsrViewCalendar. AddhandlerforACTUI and
' RemoveHandlersforACTUI pick a per-view pair of routines from the host's current view name; each
' Add routine calls its Remove routine first, so repeated calls do not stack handlers. The toolbar
' fields store the controls found on the host toolbars, so the Remove routines can detach from
' those same instances. ContactUpdateGeocode reads the geocoding fields, which other code must
' fill before it can return True.
Imports Act
Imports System.Threading
Imports Janus.Windows.GridEX
Imports System.Data.OleDb
Imports System.IO
Imports Act.UI
Imports Act.UI.Core
Imports Act.Shared
Imports Act.Framework
Imports Act.Framework.Queries
Imports Act.Framework.Contacts
Imports Act.Framework.Tasks
Imports Act.Framework.Activities
Imports Act.Framework.Utilities.Objects
Imports Gallanex.Common
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Configuration
Imports Gallanex.Common.Views
Imports Gallanex.Common.UI
Imports Gallanex.Common.Controls
Imports Gallanex.UI.Toolkit.HookForms
Imports DevExpress
Imports DevExpress.XtraEditors
Imports Janus
Imports Janus.Windows
Imports Janus.Windows.ButtonBar
Imports Janus.Windows.UI.Dialogs
Imports Janus.Windows.GridEX.EditControls
Imports Janus.Windows.TimeLine
Imports Infragistics.Win.UltraWinExplorerBar
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.WebService
Imports Act.Shared.Collections

Partial Public Class ImpactforACT
    Implements IPlugin

#Region "Global variables"

    '-------GeoCoding----------
    Private IsGeocodingFieldsInstalled As Boolean
    ''' <summary>
    ''' Descriptors for the contact's postcode, latitude, longitude and UTC fields, plus the
    ''' postcode lookup table. ContactUpdateGeocode only runs when IsGeocodingFieldsInstalled is
    ''' True and all five of these are set.
    ''' </summary>
    Private geolongField As Act.Framework.Contacts.ContactFieldDescriptor
    Private geolatiField As Act.Framework.Contacts.ContactFieldDescriptor
    Private geoutcField As Act.Framework.Contacts.ContactFieldDescriptor
    Private geoPostCodeField As Act.Framework.Contacts.ContactFieldDescriptor
    Private geotblPostcodes As System.Data.DataTable
    'Views------------------
    Private UsrViewCalendar As Gallanex.Common.Views.UsrViewCalendar
    'Preferences-------------
    Private CurrentViewName As String
    'ToolBar-----------------
    Dim tbACTCalendarMoveFoward As CommandBarControl
    ''' <summary>
    ''' Calendar toolbar controls found by AddhandlersCalendar; RemovehandlersCalendar detaches
    ''' their Click handlers through these stored references without looking the controls up again.
    ''' </summary>
    Dim tbACTCalendarMovePrevious As CommandBarControl
    Dim tbACTCalendarCalendarToday As CommandBarControl
    Dim tbACTCalendarPrint As CommandBarControl
    Dim tbACTCalendarQuickPrint As CommandBarControl
    '------------------Contacts--------------
    Dim tbACTContactListMoveFirst As CommandBarControl
    ''' <summary>
    ''' Contact list toolbar controls. Unlike the calendar fields, these are looked up again on
    ''' every add and remove call, so they always hold whatever the toolbar currently returns.
    ''' </summary>
    Dim tbACTContactListMoveFoward As CommandBarControl
    Dim tbACTContactListMovePrevious As CommandBarControl
    Dim tbACTContactListMoveLast As CommandBarControl
    Dim tbACTContactListCustomizeColumns As CommandBarControl
    Dim tbACTContactListExportToExcel As CommandBarControl
    Dim tbACTContactListQuickPrint As CommandBarControl

    ''' <summary>
    ''' Shared across all instances of the plugin class; RemovehandlersToolkit detaches
    ''' ACTWindowActivated from its WindowActivated event.
    ''' </summary>
    Friend Shared ACTHooks As Gallanex.UI.Toolkit.HookForms.LocalACTHook
#End Region

#Region "Remove handlers"
    ''' <summary>
    ''' Undoes the global hooks and menu changes. The ActivityCleared handler is only detached while
    ''' the framework reports a logged-on user, and the window hook only when AllowCustonContactForm
    ''' is True, which matches the conditions under which those handlers are expected to be
    ''' attached.
    ''' </summary>
    Friend Sub RemovehandlersToolkit()
        If HostFramework.IsLoggedOn = True Then
            RemoveHandler HostFramework.Activities.ActivityCleared, AddressOf ActivityCleared
        End If
        ' RemoveHandler on a delegate that was never attached does nothing in .NET, so these view
        ' and layout events are detached unconditionally.
        RemoveHandler HostApplication.CurrentViewChanged, AddressOf HostApplication_CurrentViewChanged
        If AllowCustonContactForm = True Then
            RemoveHandler ACTHooks.WindowActivated, AddressOf ACTWindowActivated
        End If

        RemoveHandler HostApplication.ViewLoaded, AddressOf HostApplication_ViewLoaded
        RemoveHandler HostApplication.ApplicationState.LayoutChanged, AddressOf ACTAppState_LayoutChanged
        RemoveHandler HostApplication.ApplicationState.LayoutChanging, AddressOf ACTAppState_LayoutChanging
        RemoveHandler HostApplication.ApplicationState.LayoutLoaded, AddressOf ACTAppState_LayoutLoaded
        RemoveHandler HostApplication.ApplicationState.LayoutLoading, AddressOf ACTAppState_LayoutLoading

        'Enable layout customisation commands
        Gallanex.Common.Classes.ACTAPPFunctions.ShowMenuItem("act-ui://com.act/application/menu/tools/designlayouts/contact", HostApplication)
        Gallanex.Common.Classes.ACTAPPFunctions.ShowMenuItem("act-ui://com.act/application/menu/tools/designlayouts/group", HostApplication)
        Gallanex.Common.Classes.ACTAPPFunctions.ShowMenuItem("act-ui://com.act/application/menu/tools/designlayouts/company", HostApplication)
        Gallanex.Common.Classes.ACTAPPFunctions.ShowMenuItem("act-ui://com.act/application/menu/tools/designlayouts/opportunity", HostApplication)

        ' Removes the replacement design-layout items (the same command paths with a suffix) so
        ' that only the host's own four layout commands, shown again above, remain.
        Gallanex.Common.Classes.ACTAPPFunctions.RemoveMenuItem("act-ui://com.act/application/menu/tools/designlayouts/contact_gallanex", HostApplication)
        Gallanex.Common.Classes.ACTAPPFunctions.RemoveMenuItem("act-ui://com.act/application/menu/tools/designlayouts/group_gallanex", HostApplication)
        Gallanex.Common.Classes.ACTAPPFunctions.RemoveMenuItem("act-ui://com.act/application/menu/tools/designlayouts/company_gallanex", HostApplication)
        Gallanex.Common.Classes.ACTAPPFunctions.RemoveMenuItem("act-ui://com.act/application/menu/tools/designlayouts/opportunity_gallanex", HostApplication)


    End Sub

#End Region

#Region "ACT hooks"
    ''' <summary>
    ''' Runs for every window the hook reports as activated. It resolves the handle to a WinForms
    ''' control and skips the main application window. For any other Form it derives the form's full
    ''' type name, then chooses an action from a Select Case on that name.
    ''' </summary>
    Private Sub ACTWindowActivated(ByVal sender As Object, ByVal e As ACTEventArgs)
        Dim storecursor As Cursor = Cursor.Current
        Try

            Dim wincontrol As Object
            ' Control.FromHandle returns Nothing for handles that do not belong to a WinForms
            ' control in this process, and those windows are ignored.
            wincontrol = Control.FromHandle(e.Handle)
            If wincontrol Is Nothing = False Then
                ' "Act.UI.ActApplication" is exactly 21 characters, so this compares the start of
                ' the control's ToString text with the main window's type name.
                If wincontrol.ToString.Substring(0, 21) <> "Act.UI.ActApplication" Then
                    If TypeOf wincontrol Is System.Windows.Forms.Form Then
                        Dim ACTFormName As String
                        ACTFormName = wincontrol.name
                        Try
                            ' Form.ToString returns the type name followed by ", Text: " and the
                            ' caption. Cutting at the first comma leaves only the type name; for
                            ' example, "Act.UI.Contacts.SecondaryContactForm, Text: Contact"
                            ' becomes "Act.UI.Contacts.SecondaryContactForm". Without a comma, the
                            ' control's Name property is used instead.
                            If wincontrol.ToString.IndexOf(",") <> -1 Then
                                ACTFormName = wincontrol.ToString.Substring(0, wincontrol.ToString.IndexOf(","))
                            End If
                        Catch ex As Exception
                        End Try

                        Select Case ACTFormName
                            Case "Act.UI.SchedDialogOwnerEdit"
                            Case "Act.Shared.Windows.Forms.GenericComboBoxDropDownArea"

                            Case "Act.UI.Contacts.SecondaryContactForm"

                        End Select

                    End If
                End If
            End If
            wincontrol = Nothing
        Catch ex As Exception
            LogError.Write(ex, "Impact:ACTWindowActivated")
        End Try
    End Sub
#End Region

#Region "Add handlers"

#Region "Add handlers Calendar"
    ''' <summary>
    ''' Hooks the host's calendar view-mode events and calendar toolbar buttons. It calls
    ''' RemovehandlersCalendar first because adding the same delegate twice would make each click or
    ''' view change run the handler twice.
    ''' </summary>
    Private Sub AddhandlersCalendar()
        RemovehandlersCalendar()
        If HostApplication.UIActivityManager Is Nothing = False Then
            ' The day, month, today, week and work-week events all route to one handler, which
            ' reads the current view mode instead of relying on which event fired.
            AddHandler HostApplication.UIActivityManager.OnViewDayCalendar, AddressOf HostApplication_CurrentCalendarViewChanged
            AddHandler HostApplication.UIActivityManager.OnViewMonthCalendar, AddressOf HostApplication_CurrentCalendarViewChanged
            AddHandler HostApplication.UIActivityManager.OnViewToday, AddressOf HostApplication_CurrentCalendarViewChanged
            AddHandler HostApplication.UIActivityManager.OnViewWeekCalendar, AddressOf HostApplication_CurrentCalendarViewChanged
            AddHandler HostApplication.UIActivityManager.OnViewWorkWeekCalendar, AddressOf HostApplication_CurrentCalendarViewChanged
        End If

        ' Each button is first looked up on a toolbar named "CALENDARTOOLBAR", then on "CALENDAR
        ' TOOLBAR" if that lookup returns Nothing. A button found on neither toolbar stays Nothing
        ' and gets no handler.
        tbACTCalendarCalendarToday = Gallanex.Common.Classes.ACTAPPFunctions.GetToolBarinACT("CALENDARTOOLBAR", "act-ui://com.act/application/menu/view/calendartoday", HostApplication)
        If tbACTCalendarCalendarToday Is Nothing Then tbACTCalendarCalendarToday = Gallanex.Common.Classes.ACTAPPFunctions.GetToolBarinACT("CALENDAR TOOLBAR", "act-ui://com.act/application/menu/view/calendartoday", HostApplication)
        If tbACTCalendarCalendarToday Is Nothing = False Then AddHandler tbACTCalendarCalendarToday.Click, AddressOf tbACTCalendarToday_Click

        tbACTCalendarMoveFoward = Gallanex.Common.Classes.ACTAPPFunctions.GetToolBarinACT("CALENDARTOOLBAR", "act-ui://com.act/application/menu/view/next", HostApplication)
        If tbACTCalendarMoveFoward Is Nothing Then tbACTCalendarMoveFoward = Gallanex.Common.Classes.ACTAPPFunctions.GetToolBarinACT("CALENDAR TOOLBAR", "act-ui://com.act/application/menu/view/next", HostApplication)
        If tbACTCalendarMoveFoward Is Nothing = False Then AddHandler tbACTCalendarMoveFoward.Click, AddressOf tbACTCalendarMoveFoward_Click

        tbACTCalendarMovePrevious = Gallanex.Common.Classes.ACTAPPFunctions.GetToolBarinACT("CALENDARTOOLBAR", "act-ui://com.act/application/menu/view/previous", HostApplication)
        If tbACTCalendarMovePrevious Is Nothing Then tbACTCalendarMovePrevious = Gallanex.Common.Classes.ACTAPPFunctions.GetToolBarinACT("CALENDAR TOOLBAR", "act-ui://com.act/application/menu/view/previous", HostApplication)
        If tbACTCalendarMovePrevious Is Nothing = False Then AddHandler tbACTCalendarMovePrevious.Click, AddressOf tbACTCalendarMovePrevious_Click

        tbACTCalendarPrint = Gallanex.Common.Classes.ACTAPPFunctions.GetToolBarinACT("CALENDARTOOLBAR", "act-ui://com.act/application/menu/file/print", HostApplication)
        If tbACTCalendarPrint Is Nothing Then tbACTCalendarPrint = Gallanex.Common.Classes.ACTAPPFunctions.GetToolBarinACT("CALENDAR TOOLBAR", "act-ui://com.act/application/menu/file/print", HostApplication)
        If tbACTCalendarPrint Is Nothing = False Then AddHandler tbACTCalendarPrint.Click, AddressOf tbACTCalendarPrint_Click

        tbACTCalendarQuickPrint = Gallanex.Common.Classes.ACTAPPFunctions.GetToolBarinACT("CALENDARTOOLBAR", "act-ui://com.act/application/menu/file/printcurrentwindow", HostApplication)
        If tbACTCalendarQuickPrint Is Nothing Then tbACTCalendarQuickPrint = Gallanex.Common.Classes.ACTAPPFunctions.GetToolBarinACT("CALENDAR TOOLBAR", "act-ui://com.act/application/menu/file/printcurrentwindow", HostApplication)
        If tbACTCalendarQuickPrint Is Nothing = False Then AddHandler tbACTCalendarQuickPrint.Click, AddressOf tbACTCalendarQuickPrint_Click

    End Sub
#End Region
#Region "remove handlers Calendar"
    ''' <summary>
    ''' Detaches from the stored control references, so it has to run before those fields are
    ''' overwritten with different controls. If they were overwritten first, the old buttons would
    ''' keep their handlers.
    ''' </summary>
    Private Sub RemovehandlersCalendar()
        If HostApplication.UIActivityManager Is Nothing = False Then
            RemoveHandler HostApplication.UIActivityManager.OnViewDayCalendar, AddressOf HostApplication_CurrentCalendarViewChanged
            RemoveHandler HostApplication.UIActivityManager.OnViewMonthCalendar, AddressOf HostApplication_CurrentCalendarViewChanged
            RemoveHandler HostApplication.UIActivityManager.OnViewToday, AddressOf HostApplication_CurrentCalendarViewChanged
            RemoveHandler HostApplication.UIActivityManager.OnViewWeekCalendar, AddressOf HostApplication_CurrentCalendarViewChanged
            RemoveHandler HostApplication.UIActivityManager.OnViewWorkWeekCalendar, AddressOf HostApplication_CurrentCalendarViewChanged
        End If

        If tbACTCalendarCalendarToday Is Nothing = False Then RemoveHandler tbACTCalendarCalendarToday.Click, AddressOf tbACTCalendarToday_Click
        If tbACTCalendarMoveFoward Is Nothing = False Then RemoveHandler tbACTCalendarMoveFoward.Click, AddressOf tbACTCalendarMoveFoward_Click
        If tbACTCalendarMovePrevious Is Nothing = False Then RemoveHandler tbACTCalendarMovePrevious.Click, AddressOf tbACTCalendarMovePrevious_Click
        If tbACTCalendarPrint Is Nothing = False Then RemoveHandler tbACTCalendarPrint.Click, AddressOf tbACTCalendarPrint_Click
        If tbACTCalendarQuickPrint Is Nothing = False Then RemoveHandler tbACTCalendarQuickPrint.Click, AddressOf tbACTCalendarQuickPrint_Click
    End Sub
#End Region
#Region "Add Handlers Tasks"
    Private Sub AddhandlersTasks()

    End Sub
#End Region

#Region "Remove handlers Tasks"
    Private Sub RemovehandlersTasks()

    End Sub
#End Region
    ''' <summary>
    ''' Geocodes the host's current contact through GeoCode.UpdateContactgeocode and returns its
    ''' result. It returns False without calling it when geocoding is not installed or any
    ''' descriptor or the postcode table is missing. If an exception is logged, the function ends
    ''' without a Return and so yields the Boolean default, False.
    ''' </summary>
    Private Function ContactUpdateGeocode() As Boolean
        Try
            If IsGeocodingFieldsInstalled = True AndAlso geolongField Is Nothing = False And geolatiField Is Nothing = False And geoutcField Is Nothing = False And geoPostCodeField Is Nothing = False AndAlso geotblPostcodes IsNot Nothing Then
                ' Only the first two characters of the upper-cased "PostaCodeFileName" preference
                ' are passed on; for example, a value "abc.csv" gives "AB". A preference value
                ' shorter than two characters makes Substring throw, and the catch below logs it.
                Return Gallanex.Common.Classes.GeoCode.UpdateContactgeocode(HostApplication.ApplicationState.CurrentContact, geoPostCodeField, geolatiField, geolongField, geoutcField, Preferences.GetValue("PostaCodeFileName").ToUpper.Substring(0, 2), geotblPostcodes)
            Else
                Return False
            End If
        Catch ex As Exception
            LogError.Write(ex, "ContactUpdateGeocode")
        End Try
    End Function
#Region "Add handlers Contacts"


    ''' <summary>
    ''' Hooks seven contact list toolbar buttons, all found by command path on "CONTACT LIST
    ''' TOOLBAR". Each button is hooked only if it was found.
    ''' </summary>
    Private Sub AddhandlersContacts()
        ' Clears any handlers already attached, so that switching to the contact view more than
        ' once does not attach them again.
        RemovehandlersContacts()
        tbACTContactListMoveFirst = Gallanex.Common.Classes.ACTAPPFunctions.GetToolBarinACT("CONTACT LIST TOOLBAR", "act-ui://com.act/custom/contactnav/start", HostApplication)
        If tbACTContactListMoveFirst Is Nothing = False Then AddHandler tbACTContactListMoveFirst.Click, AddressOf tbACTContactListMoveFirst_Click
        tbACTContactListMovePrevious = Gallanex.Common.Classes.ACTAPPFunctions.GetToolBarinACT("CONTACT LIST TOOLBAR", "act-ui://com.act/custom/contactnav/backward", HostApplication)
        If tbACTContactListMovePrevious Is Nothing = False Then AddHandler tbACTContactListMovePrevious.Click, AddressOf tbACTContactListMovePrevious_Click
        tbACTContactListMoveFoward = Gallanex.Common.Classes.ACTAPPFunctions.GetToolBarinACT("CONTACT LIST TOOLBAR", "act-ui://com.act/custom/contactnav/forward", HostApplication)
        If tbACTContactListMoveFoward Is Nothing = False Then AddHandler tbACTContactListMoveFoward.Click, AddressOf tbACTContactListMoveFoward_Click
        tbACTContactListMoveLast = Gallanex.Common.Classes.ACTAPPFunctions.GetToolBarinACT("CONTACT LIST TOOLBAR", "act-ui://com.act/custom/contactnav/end", HostApplication)
        If tbACTContactListMoveLast Is Nothing = False Then AddHandler tbACTContactListMoveLast.Click, AddressOf tbACTContactListMoveLast_Click
        tbACTContactListCustomizeColumns = Gallanex.Common.Classes.ACTAPPFunctions.GetToolBarinACT("CONTACT LIST TOOLBAR", "act-ui://com.act/application/menu/tools/customize/columns", HostApplication)
        If tbACTContactListCustomizeColumns Is Nothing = False Then AddHandler tbACTContactListCustomizeColumns.Click, AddressOf ttbACTContactListCustomizeColumns_Click
        tbACTContactListExportToExcel = Gallanex.Common.Classes.ACTAPPFunctions.GetToolBarinACT("CONTACT LIST TOOLBAR", "act-ui://com.act/application/menu/tools/exportexcel", HostApplication)
        If tbACTContactListExportToExcel Is Nothing = False Then AddHandler tbACTContactListExportToExcel.Click, AddressOf tbACTContactListExportToExcel_Click
        tbACTContactListQuickPrint = Gallanex.Common.Classes.ACTAPPFunctions.GetToolBarinACT("CONTACT LIST TOOLBAR", "act-ui://com.act/application/menu/file/printcurrentwindow", HostApplication)
        If tbACTContactListQuickPrint Is Nothing = False Then AddHandler tbACTContactListQuickPrint.Click, AddressOf tbACTContactListQuickPrint_Click
    End Sub
#End Region

#Region "Remove handlers Contacts"
    ''' <summary>
    ''' Looks each control up again before detaching, so it works even when the fields were never
    ''' filled. The lookup must return the same control instance that was hooked for the removal to
    ''' have any effect.
    ''' </summary>
    Private Sub RemovehandlersContacts()
        tbACTContactListMoveFirst = Gallanex.Common.Classes.ACTAPPFunctions.GetToolBarinACT("CONTACT LIST TOOLBAR", "act-ui://com.act/custom/contactnav/start", HostApplication)
        If tbACTContactListMoveFirst Is Nothing = False Then RemoveHandler tbACTContactListMoveFirst.Click, AddressOf tbACTContactListMoveFirst_Click
        tbACTContactListMovePrevious = Gallanex.Common.Classes.ACTAPPFunctions.GetToolBarinACT("CONTACT LIST TOOLBAR", "act-ui://com.act/custom/contactnav/backward", HostApplication)
        If tbACTContactListMovePrevious Is Nothing = False Then RemoveHandler tbACTContactListMovePrevious.Click, AddressOf tbACTContactListMovePrevious_Click
        tbACTContactListMoveFoward = Gallanex.Common.Classes.ACTAPPFunctions.GetToolBarinACT("CONTACT LIST TOOLBAR", "act-ui://com.act/custom/contactnav/forward", HostApplication)
        If tbACTContactListMoveFoward Is Nothing = False Then RemoveHandler tbACTContactListMoveFoward.Click, AddressOf tbACTContactListMoveFoward_Click
        tbACTContactListMoveLast = Gallanex.Common.Classes.ACTAPPFunctions.GetToolBarinACT("CONTACT LIST TOOLBAR", "act-ui://com.act/custom/contactnav/end", HostApplication)
        If tbACTContactListMoveLast Is Nothing = False Then RemoveHandler tbACTContactListMoveLast.Click, AddressOf tbACTContactListMoveLast_Click
        tbACTContactListCustomizeColumns = Gallanex.Common.Classes.ACTAPPFunctions.GetToolBarinACT("CONTACT LIST TOOLBAR", "act-ui://com.act/application/menu/tools/customize/columns", HostApplication)
        If tbACTContactListCustomizeColumns Is Nothing = False Then RemoveHandler tbACTContactListCustomizeColumns.Click, AddressOf ttbACTContactListCustomizeColumns_Click
        tbACTContactListExportToExcel = Gallanex.Common.Classes.ACTAPPFunctions.GetToolBarinACT("CONTACT LIST TOOLBAR", "act-ui://com.act/application/menu/tools/exportexcel", HostApplication)
        If tbACTContactListExportToExcel Is Nothing = False Then RemoveHandler tbACTContactListExportToExcel.Click, AddressOf tbACTContactListExportToExcel_Click
        tbACTContactListQuickPrint = Gallanex.Common.Classes.ACTAPPFunctions.GetToolBarinACT("CONTACT LIST TOOLBAR", "act-ui://com.act/application/menu/file/printcurrentwindow", HostApplication)
        If tbACTContactListQuickPrint Is Nothing = False Then RemoveHandler tbACTContactListQuickPrint.Click, AddressOf tbACTContactListQuickPrint_Click
    End Sub
#End Region

#Region "Add Handlers Opportunities"
    Private Sub AddhandlersOpportunities()

    End Sub

#End Region
#Region "Remove Handlers Opportunities"
    Private Sub RemovehandlersOpportunities()

    End Sub
#End Region

#Region "AddHandlers Companies"
    Private Sub AddhandlersCompanies()

    End Sub
#End Region
#Region "Remove handlers Companies"
    Private Sub RemovehandlersCompanies()

    End Sub
#End Region
#Region "Add handlers Groups"
    Private Sub AddhandlersGroups()

    End Sub
#End Region
#Region "Remove handlers Groups"
    Private Sub RemovehandlersGroups()

    End Sub
#End Region

    ''' <summary>
    ''' Chooses the Add routine from the host's current view name; views not listed, such as lists
    ''' other than the detail views, get no handlers.
    ''' </summary>
    Private Sub AddhandlerforACTUI()
        Select Case HostApplication.CurrentViewName
            Case "Act.UI.IContactDetailView"
                AddhandlersContacts()
            Case "Act.UI.ICompanyDetailView"
                AddhandlersCompanies()
            Case "Act.UI.IGroupDetailView"
                AddhandlersGroups()
            Case "Act.UI.IOpportunityDetailView"
                AddhandlersOpportunities()
            Case "Act.UI.ICalendarView"
                AddhandlersCalendar()
            Case "Act.UI.ITaskView"
                AddhandlersTasks()
            Case Else
        End Select
    End Sub
    ''' <summary>
    ''' Uses the current view name to decide what to detach, so it must be called while the view is
    ''' still the one whose handlers were added. Called after the view has changed, it runs the
    ''' wrong Remove routine.
    ''' </summary>
    Private Sub RemoveHandlersforACTUI()
        Select Case HostApplication.CurrentViewName
            Case "Act.UI.IContactDetailView"
                RemovehandlersContacts()
            Case "Act.UI.ICompanyDetailView"
                RemovehandlersCompanies()
            Case "Act.UI.IGroupDetailView"
                RemovehandlersGroups()
            Case "Act.UI.IOpportunityDetailView"
                RemovehandlersOpportunities()
            Case "Act.UI.ICalendarView"
                RemovehandlersCalendar()
            Case "Act.UI.ITaskView"
                RemovehandlersTasks()

            Case Else
        End Select
    End Sub
#End Region

#Region "Add Menus or toolbar buttons"
    ''' <summary>
    ''' Adds the plugin's menu items. ProductMode is a constant None, so the module icon is chosen,
    ''' and the import, define-tables and Find items are always added together with the about item.
    ''' Any exception is logged and the remaining items are skipped.
    ''' </summary>
    Friend Sub AddMenus()
        Try
            Const ProductMode As GallanexEnumorators.ProductMode = GallanexEnumorators.ProductMode.None
            Dim Menutext As String
            Dim ico As System.Drawing.Icon = Nothing

            '//reserve normal for all licence types
            If ProductMode = GallanexEnumorators.ProductMode.ProfotionalView Or ProductMode = GallanexEnumorators.ProductMode.Advance Then
                ico = Gallanex.Common.Utilities.Images.GetEmbeddedIcon("Gallanex.UI.Impact.ico")
            Else
                ico = Gallanex.Common.Utilities.Images.GetEmbeddedIcon("Gallanex.UI.ImpactModule.ico")
            End If
            Menutext = GallanexEnumorators.GetProductName(GallanexEnumorators.PluginMode.Impact)
            ' The about item goes at position 0 of the Tools menu; its text is the product name
            ' with "..." appended.
            ACTAPPFunctions.AddMenuItem("act-ui://com.act/application/menu/tools/IMPMenu", Menutext & "...", AddressOf OpenAbout, HostApplication, 0, True, ico)
            If ProductMode = GallanexEnumorators.ProductMode.None Or ProductMode = GallanexEnumorators.ProductMode.ProfotionalView Then
                ACTAPPFunctions.AddMenuItem("act-ui://com.act/application/menu/file/ImportIntoCustomTables", "Import into custom tables...", AddressOf OpenImport, HostApplication, 7, True, ico)

                Dim mnutools As CommandBarControl
                ' Looks up the host's Tools menu in the "Connected Menus" bar so that the
                ' define-tables item can be placed relative to an existing item.
                mnutools = HostApplication.Explorer.CommandBarCollection("Connected Menus").ControlCollection("act-ui://com.act/application/menu/tools")
                If mnutools Is Nothing = False Then
                    Dim i As Integer = 0
                    ' i counts the items before "definefields", so inserting at i + 1 places the
                    ' new item directly after it. For example, if definefields is the fourth item
                    ' (i = 3), the new item goes in at index 4. If definefields is not found, no
                    ' define-tables item is added.
                    For Each mnuDRSearch As CommandBarControl In mnutools.SubItems
                        If mnuDRSearch.Command = "act-ui://com.act/application/menu/tools/definefields" Then
                            ACTAPPFunctions.AddMenuItem("act-ui://com.act/application/menu/tools/DURKINdefinetablesfields", "Define Custom Tables...", AddressOf openDefineTablesandFields, HostApplication, i + 1, False, ico)
                            ' The item is added in every case but is only enabled when
                            ' ACTData.CanUserModifyDatabase reports that the current user may
                            ' change the database.
                            If ACTData.CanUserModifyDatabase(HostFramework) = False Then
                                HostApplication.Explorer.CommandBarCollection("Connected Menus").ControlCollection("act-ui://com.act/application/menu/tools/DURKINdefinetablesfields").Enabled = False
                            Else
                                HostApplication.Explorer.CommandBarCollection("Connected Menus").ControlCollection("act-ui://com.act/application/menu/tools/DURKINdefinetablesfields").Enabled = True
                            End If
                            Exit For
                        End If
                        i = i + 1
                    Next
                End If

                ' Adds Find at position 2 of the Lookup menu and binds Ctrl+F to it through the
                ' control's ShortcutKeys array.
                ACTAPPFunctions.AddMenuItem("act-ui://com.act/application/menu/lookup/IntelliFind", "Find", AddressOf OpenFind, HostApplication, 2, True, Nothing)
                With HostApplication.Explorer.CommandBarCollection("Connected Menus").ControlCollection("act-ui://com.act/application/menu/lookup/IntelliFind")
                    .ShortcutKeys = New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.Control, System.Windows.Forms.Keys.F}
                End With
            End If
        Catch ex As Exception
            LogError.Write(ex, "AddMenus")
        End Try
    End Sub
    ''' <summary>
    ''' Reverses AddMenus by removing each item by the command path it was added under.
    ''' ImpactMenusRemove runs first, and ContactUIManager.ChangeMenuText is only called when a
    ''' ContactUIManager exists. Any exception is logged and the remaining removals are skipped.
    ''' </summary>
    Friend Sub RemoveMenus()
        Try
            ImpactMenusRemove()

            ACTAPPFunctions.RemoveMenuItem("act-ui://com.act/application/menu/tools/IMPMenu", HostApplication)
            ACTAPPFunctions.RemoveMenuItem("act-ui://com.act/application/menu/file/ImportIntoCustomTables", HostApplication)
            ACTAPPFunctions.RemoveMenuItem("act-ui://com.act/application/menu/tools/DURKINdefinetablesfields", HostApplication)

            ACTAPPFunctions.RemoveMenuItem("act-ui://com.act/application/menu/lookup/IntelliFind", HostApplication)
            If Me.ContactUIManager Is Nothing = False Then Me.ContactUIManager.ChangeMenuText(HostApplication, HostFramework, UltraExplorerBar, "ALL", True)
        Catch ex As Exception
            LogError.Write(ex, "RemoveMenus")
        End Try
    End Sub
#End Region

#Region "Toolbar Click events"


    ''' <summary>
    ''' Keeps the custom calendar in step with the host's calendar, mapping the host's day, month,
    ''' week and work-week modes to the matching ScheduleMode. Any other mode leaves the custom
    ''' calendar unchanged, and any exception is logged rather than passed back to the host event.
    ''' </summary>
    Friend Sub HostApplication_CurrentCalendarViewChanged()
        Try
            Select Case HostApplication.UIActivityManager.GetCalendarView.ViewMode
                Case Act.UI.CalendarViewMode.DayView
                    UsrViewCalendar.setScheduleMode(Gallanex.Common.Views.UsrViewCalendar.ScheduleMode.Day, True)
                Case Act.UI.CalendarViewMode.MonthView
                    UsrViewCalendar.setScheduleMode(Gallanex.Common.Views.UsrViewCalendar.ScheduleMode.Month, True)
                Case Act.UI.CalendarViewMode.WeekView
                    UsrViewCalendar.setScheduleMode(Gallanex.Common.Views.UsrViewCalendar.ScheduleMode.Week, True)
                Case Act.UI.CalendarViewMode.WorkWeekView
                    UsrViewCalendar.setScheduleMode(Gallanex.Common.Views.UsrViewCalendar.ScheduleMode.WorkWeek, True)
            End Select
        Catch ex As Exception
            LogError.Write(ex, "HostApplication_CurrentCalendarViewChanged")
        End Try
    End Sub

    ''' <summary>
    ''' The forward, back and today buttons only act when a custom calendar exists; otherwise the
    ''' click does nothing here.
    ''' </summary>
    Sub tbACTCalendarMoveFoward_Click(ByVal CommandBarControl As Object, ByVal e As System.EventArgs)
        If UsrViewCalendar Is Nothing = False Then UsrViewCalendar.MoveNext()
    End Sub
    Sub tbACTCalendarMovePrevious_Click(ByVal CommandBarControl As Object, ByVal e As System.EventArgs)
        If UsrViewCalendar Is Nothing = False Then UsrViewCalendar.MovePrevious()
    End Sub
    Sub tbACTCalendarToday_Click(ByVal CommandBarControl As Object, ByVal e As System.EventArgs)
        If UsrViewCalendar Is Nothing = False Then UsrViewCalendar.GoToToday()
    End Sub
    ''' <summary>
    ''' Creates the custom calendar view if none exists, then checks again, because creation may
    ''' still leave UsrViewCalendar as Nothing. Only then does it open the print preview.
    ''' </summary>
    Sub tbACTCalendarPrint_Click(ByVal CommandBarControl As Object, ByVal e As System.EventArgs)
        Try
            If UsrViewCalendar Is Nothing = True Then
                CreateCustomViewCalendarView(True)
            End If
            If UsrViewCalendar Is Nothing = False Then
                Gallanex.Common.Views.UsrViewCalendar.SchedulePrintPreview(UsrViewCalendar)
            End If

        Catch ex As Exception
            LogError.Write(ex, "tbACTCalendarPrint_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Follows the same steps as the print button: it creates the calendar if needed and opens the
    ''' same schedule print preview.
    ''' </summary>
    Sub tbACTCalendarQuickPrint_Click(ByVal CommandBarControl As Object, ByVal e As System.EventArgs)
        Try
            If UsrViewCalendar Is Nothing = True Then
                CreateCustomViewCalendarView(True)
            End If
            If UsrViewCalendar Is Nothing = False Then
                Gallanex.Common.Views.UsrViewCalendar.SchedulePrintPreview(UsrViewCalendar)
            End If
        Catch ex As Exception
            LogError.Write(ex, "tbACTCalendarQuickPrint_Click")
        End Try
    End Sub
#End Region


End Class
