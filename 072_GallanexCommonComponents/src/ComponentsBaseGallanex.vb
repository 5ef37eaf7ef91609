' Hosts a list component inside an ACT! layout as a UserControl. In the layout designer it shows a
' ComponentListPlaceHolder. At run time it builds one usrComponentControlGeneric once TableName is
' set to a non-empty value, using the style, table, mode panel, toolbar, tab mode and preferences
' held in its properties. The design-time wizard (RunWizard and LoadPreferences) fills those
' properties, and setting EntityTabMode picks the tab mode from the current ACT! view. While live
' it subscribes to the application's layout events, so a layout load can tear the list down and a
' finished load can pass the tab mode on; disposal unsubscribes and removes the list.
Imports System.Runtime.CompilerServices
Imports System.Windows.Forms
Imports System.ComponentModel
Imports Act.UI.LayoutDesigner
Imports Act.UI
Imports System.Runtime.InteropServices
Imports System.Data
Imports System.Drawing
Imports System.Collections.Generic
Imports Act.Framework
Imports Act.UI.Preferences
Imports System.IO
Imports Act.Shared.ComponentModel
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports DevExpress.Data
Imports Gallanex.Common.Views
<CustomControlAttribute(False)> _
<LayoutToolboxItemFriendlyNameAttribute()> _
Partial Public Class ComponentsBaseGallanex
    Inherits UserControl
    Implements IHostControlBoundComponent
    ''' <summary>
    ''' Set from ActApplication.Instance in the constructor. Every handler subscription, view-name
    ''' check and list construction below goes through these two references.
    ''' </summary>
    Dim HostApplication As ActApplication
    Dim HostFramework As ActFramework
    Dim ProductMode As GallanexEnumorators.ProductMode = GallanexEnumorators.ProductMode.MESSAGE_SECURITY_SERVICES_DISABLE
    Dim SessionType As GallanexEnumorators.SessionType = GallanexEnumorators.SessionType.DEFAULT_000
    Dim _PreferencesImpact As Preferences_Impact


#Region "Properties"

    ''' <summary>
    ''' A new control gets a toolbar and no mode panel. These values are read when the placeholder
    ''' or list is built; only ShowToolbar's setter forwards later changes to an existing child.
    ''' </summary>
    Private _ShowToolbar As Boolean = True
    Private _ShowHeader As Boolean = True
    Private _ShowModePanel As Boolean = False
    Private _ShowAllRecords As Boolean = False
    ''' <summary>
    ''' Stored and returned through HostControl; nothing else in this class reads it.
    ''' </summary>
    Private _HostControl As Control


#End Region

    ''' <summary>
    ''' Only one of these is used, depending on mode: the placeholder in design mode, the generic
    ''' list at run time. Each is created on demand, docked to fill and brought to the front.
    ''' </summary>
    Private usrComponentGenericDesignMode As ComponentListPlaceHolder
    Private usrComponentControlGeneric As usrComponentControlGeneric

    ''' <summary>
    ''' Only stored and returned here; the wizard sets it.
    ''' </summary>
    Public Property ShowAllRecords() As Boolean
        Get
            Return _ShowAllRecords
        End Get
        Set(ByVal value As Boolean)
            _ShowAllRecords = value
        End Set
    End Property


    Public Property ShowToolbar() As Boolean
        Get
            Return _ShowToolbar
        End Get
        Set(ByVal value As Boolean)
            _ShowToolbar = value
            ' Forwarding keeps an existing child in step. When none exists yet, the stored value
            ' is read later, by AddComponent's constructor call or by EntityTabMode's setter.
            If Me.DesignMode Then
                If Not usrComponentGenericDesignMode Is Nothing Then
                    usrComponentGenericDesignMode.ShowToolbar = ShowToolbar
                End If
            Else
                If Not usrComponentControlGeneric Is Nothing Then
                    usrComponentControlGeneric.ShowToolbar = value
                End If
            End If
        End Set
    End Property

    <Category("Design")> _
<DefaultValue(False)> _
<Browsable(True)> _
    Public Property ShowModePanel() As Boolean
        Get
            Return _ShowModePanel
        End Get
        Set(ByVal value As Boolean)
            ' Only stored. The value reaches the list when AddComponent builds it, so a change
            ' made afterwards does not reach a list that already exists.
            _ShowModePanel = value
        End Set
    End Property

#Region "ACT Framework"

    <Category("ACT!")> _
    <Browsable(False)> _
    Public ReadOnly Property GetACTFramework() As ActFramework
        Get
            Return HostFramework
        End Get
    End Property

    <Category("ACT!")> _
    <Browsable(False)> _
    Public ReadOnly Property GetACTApplication() As ActApplication
        Get
            Return HostApplication
        End Get
    End Property

    Private _EntityDisplayName As String
    <Category("ACT!")> _
    <Browsable(False)> _
    Public Property EntityDisplayName() As String
        Get
            Return _EntityDisplayName
        End Get
        Set(ByVal value As String)
            _EntityDisplayName = value
            ' Design mode shows a white, bordered box so the control is visible on the layout; at
            ' run time the border is removed.
            If Me.DesignMode Then
                Me.BorderStyle = Windows.Forms.BorderStyle.FixedSingle
                Me.BackColor = Color.White
            Else
                Me.BorderStyle = Windows.Forms.BorderStyle.None
            End If
        End Set
    End Property


    <Category("ACT!")> _
<Browsable(False)> _
    Public Property PreferencesImpact() As Preferences_Impact
        Get
            ' Built lazily on first read. This needs HostFramework with a current database and a
            ' workgroup supplemental path. The folder used is the preference path, then the
            ' support folder, then "Gallanex.UI.Toolkit\".
            If _PreferencesImpact Is Nothing Then
                Me.PreferencesImpact = New Preferences_Impact(GallanexEnumorators.GetPreferencePath() & "\" & GallanexEnumorators.GallanexSupportFolder & "Gallanex.UI.Toolkit\", HostFramework.SupplementalFileManager.Workgroup.Path.ToString(), HostFramework.CurrentDatabase)
            End If
            Return _PreferencesImpact
        End Get
        Set(ByVal value As Preferences_Impact)
            _PreferencesImpact = value
        End Set
    End Property


#End Region


#Region "Start of the information that define the control - dataset"

    '************************************************************************
    '*
    '*
    '*  This section contains all RUNTIME information
    '*  that define this component,
    '*  so we can rebuild it, in runtime based on information stored in
    '*  user preferences.
    '*
    '************************************************************************

    Private _TableName As String
    <Category("Data")> _
    <Browsable(False)> _
    Public Property TableName() As String
        Get
            Return _TableName
        End Get
        Set(ByVal value As String)
            _TableName = value
            ' Empty or Nothing only stores the value. A non-empty name builds the list only while
            ' none exists; later names are stored but do not rebuild a list that was built with an
            ' earlier name.
            If Not String.IsNullOrEmpty(value) Then
                If usrComponentControlGeneric Is Nothing Then
                    AddComponent()
                End If
            End If

        End Set

    End Property

    ''' <summary>
    ''' CONTACT unless the wizard picks another table; the value is passed to the list when it is
    ''' built.
    ''' </summary>
    Private _ACTTableName As ACTData.ACTTableName = ACTData.ACTTableName.CONTACT
    <Category("Data")> _
    <Browsable(False)> _
    Public Property ACTTableName() As ACTData.ACTTableName
        Get
            Return _ACTTableName
        End Get
        Set(ByVal value As ACTData.ACTTableName)
            _ACTTableName = value
        End Set
    End Property

    Private _ComponentID As String = String.Empty

    Private _EntityComponentStyle As GallanexEnumorators.ComponentStyle = GallanexEnumorators.ComponentStyle.NONE_000

    Private _EntityTabMode As GallanexEnumorators.EntityTabMode
    Public Property EntityTabMode() As GallanexEnumorators.EntityTabMode
        Get
            Return _EntityTabMode
        End Get
        Set(ByVal value As GallanexEnumorators.EntityTabMode)

            ' The assigned value is only a starting point: both Select blocks below can overwrite
            ' it before the setter finishes.
            _EntityTabMode = value

            'value returns tabview as being selected
            'filter is automatic set based on tab view that user selects
            'ie: tabTasks = infoFilter = "Tasks"

            'for impact components tabview prior to filters 
            'based on external Look up Table index
            'TaskActivity
            'TaskTasks
            Dim impactDisplayMode As String

            'EntityTabMode1 = Lookup property at top of Windows class used within ACT!
            'Convert Process user selection from ACT! 7 from a string to Enum value to save as So we can reload it later
            Select Case Me.GetType().Name
                ' The switch uses the runtime class name, so each listed name stores LIST_001 and
                ' any other name keeps the assigned value. For the four views handled next, this
                ' result is replaced again.
                Case "Impact_CustomTable"
                    _EntityTabMode = GallanexEnumorators.EntityTabMode.LIST_001
                Case "Impact_Activitties"
                    _EntityTabMode = GallanexEnumorators.EntityTabMode.LIST_001

                    'test for generics
                    'different kind of components first item on the list was group
                Case "ListOfGroupsDynamic"

                    _EntityTabMode = GallanexEnumorators.EntityTabMode.LIST_001

                Case "ListOfGroups"

                    _EntityTabMode = GallanexEnumorators.EntityTabMode.LIST_001

                Case "ListOfCompanyDynamic"

                    _EntityTabMode = GallanexEnumorators.EntityTabMode.LIST_001

                Case "ListOfCompany"

                    _EntityTabMode = GallanexEnumorators.EntityTabMode.LIST_001

                Case "ListOfContacts"

                    _EntityTabMode = GallanexEnumorators.EntityTabMode.LIST_001

                Case "ListOfCustomTable"

                    _EntityTabMode = GallanexEnumorators.EntityTabMode.LIST_001

                Case "ListOfChildTables"

                    _EntityTabMode = GallanexEnumorators.EntityTabMode.LIST_001

                Case "ChartOfOpportunities"

                    _EntityTabMode = GallanexEnumorators.EntityTabMode.LIST_001

                Case "ListOfQuickBooksInvoices"

                    _EntityTabMode = GallanexEnumorators.EntityTabMode.LIST_001

                Case "ListOfQuickBooksAP"

                    _EntityTabMode = GallanexEnumorators.EntityTabMode.LIST_001

                Case "ListOfOpportunities"

                    _EntityTabMode = GallanexEnumorators.EntityTabMode.LIST_001

                Case "ListOfNotes"

                    _EntityTabMode = GallanexEnumorators.EntityTabMode.LIST_001

                Case "ListOfHistories"

                    _EntityTabMode = GallanexEnumorators.EntityTabMode.LIST_001


                Case "Impact_Documents"

                    _EntityTabMode = GallanexEnumorators.EntityTabMode.LIST_001

                Case Else
                    impactDisplayMode = ""
                    'done this way if other cases are needed
            End Select

            '
            'handles what tab is current loaded without changing name of class
            'type into distinct seperate controls to handle in runtime only
            Select Case HostApplication.CurrentViewName

                ' Contact detail and contact list give LIST_001, company detail LIST_004, group
                ' detail LIST_002 and opportunity detail HISTORIES_008. For example, assigning
                ' LIST_001 while the opportunity detail view is current stores HISTORIES_008.
                Case "Act.UI.IContactDetailView", "Act.UI.IContactListView"

                    _EntityTabMode = GallanexEnumorators.EntityTabMode.LIST_001

                Case "Act.UI.ICompanyDetailView"

                    _EntityTabMode = GallanexEnumorators.EntityTabMode.LIST_004

                Case "Act.UI.IGroupDetailView"

                    _EntityTabMode = GallanexEnumorators.EntityTabMode.LIST_002

                Case "Act.UI.IOpportunityDetailView"

                    _EntityTabMode = GallanexEnumorators.EntityTabMode.HISTORIES_008

                Case Else
                    ' For any other view the setter returns here with the class-name result
                    ' stored, and neither the placeholder nor the event handlers are touched.
                    Exit Property   'need to exit out of current session if other thanthe above
            End Select

            ' The two branches differ only in that the GENERIC_LIST_004 style does not copy
            ' ShowToolbar to the placeholder. At run time both only subscribe to layout events;
            ' the list itself is built by TableName's setter.
            If Me.ComponentStyle <> GallanexEnumorators.ComponentStyle.GENERIC_LIST_004 Then
                If Me.DesignMode Then

                    ' Created once and reused. SetStyle runs on every assignment so the
                    ' placeholder follows the current style and table name.
                    If usrComponentGenericDesignMode Is Nothing Then
                        usrComponentGenericDesignMode = New ComponentListPlaceHolder
                        Me.Controls.Add(usrComponentGenericDesignMode)
                        usrComponentGenericDesignMode.Dock = DockStyle.Fill
                        usrComponentGenericDesignMode.BringToFront()
                    End If

                    usrComponentGenericDesignMode.SetStyle(Me.ComponentStyle, TableName)
                    usrComponentGenericDesignMode.ShowToolbar = Me.ShowToolbar

                Else
                    Addhandlers()
                End If

            Else
                If Me.DesignMode Then

                    If usrComponentGenericDesignMode Is Nothing Then
                        usrComponentGenericDesignMode = New ComponentListPlaceHolder
                        Me.Controls.Add(usrComponentGenericDesignMode)
                        usrComponentGenericDesignMode.Dock = DockStyle.Fill
                        usrComponentGenericDesignMode.BringToFront()
                    End If

                    usrComponentGenericDesignMode.SetStyle(Me.ComponentStyle, TableName)


                Else
                    Addhandlers()
                End If
            End If

        End Set

    End Property


#End Region

    <Category("Data")> _
    <Browsable(True)> _
    Public Property ComponentStyle() As GallanexEnumorators.ComponentStyle
        Get
            ' Reading the style in design mode also resets the border and background, so the
            ' designer keeps showing the white, framed box.
            If Me.DesignMode Then
                Me.BorderStyle = Windows.Forms.BorderStyle.FixedSingle
                Me.BackColor = Color.White
            End If
            Return _EntityComponentStyle
        End Get

        Set(ByVal value As GallanexEnumorators.ComponentStyle)
            _EntityComponentStyle = value

        End Set

    End Property


#Region "Start1 Mainline constructor and destructor mechanisms"

    '************************************************************************
    '*
    '*
    '*  This section contains all mainline process, in here we should find
    '*  the destructor and constructos methods for this class, also additional
    '*  methods to hander how this object will be remove and added to the 
    '*  applicaiton.
    '*
    '************************************************************************

    Public Sub New()
        InitializeComponent()

        ' The host references are taken here, before any property runs, because the TableName,
        ' EntityTabMode and PreferencesImpact paths all dereference them.
        HostApplication = ActApplication.Instance
        HostFramework = ActApplication.Instance.ActFramework

        Me.BorderStyle = Windows.Forms.BorderStyle.FixedSingle
        Me.BackColor = Color.White
        ' Starting size of a newly created control; the Dock value set by the wizard can change
        ' how it is sized.
        Me.Width = 500
        Me.Height = 300
    End Sub


    ''' <summary>
    ''' Runs when the control is disposed, unsubscribing from the application's layout events and
    ''' detaching the list.
    ''' </summary>
    Public Sub Me_Disposed() Handles Me.Disposed
        RemoveComponent()
    End Sub


    Public Property HostControl As Control Implements IHostControlBoundComponent.HostControl
        Get
            Return _HostControl
        End Get
        Set(ByVal value As Control)
            _HostControl = value
        End Set
    End Property



    Private Sub RemoveComponent()

        Try

            ' Unsubscribing first means layout events raised after disposal no longer call into
            ' this control.
            Removehandlers()

            If Not usrComponentControlGeneric Is Nothing Then

                ' The list's own handlers are removed before it leaves Controls; the field is then
                ' cleared so nothing here refers to it again.
                usrComponentControlGeneric.RemoveAllHandlers()
                Me.Controls.Remove(usrComponentControlGeneric)
                usrComponentControlGeneric = Nothing

            End If

            Me.Visible = False

        Catch Ex As Exception
            ' Any failure is logged and swallowed, so this method never throws out of the Disposed
            ' handler.
            LogError.Write(Ex, "removeControl")
        End Try
    End Sub

    Private Sub Addhandlers()
        Try

            ' Removing first means each event ends with a single subscription, even though
            ' AddComponent and EntityTabMode's setter can both call this method more than once.
            Removehandlers()
            AddHandler HostApplication.ApplicationState.LayoutChanged, AddressOf ACTAppState_LayoutChanged
            AddHandler HostApplication.ApplicationState.LayoutChanging, AddressOf ACTAppState_LayoutChanging
            AddHandler HostApplication.ApplicationState.LayoutLoaded, AddressOf ACTAppState_LayoutLoaded
            AddHandler HostApplication.ApplicationState.LayoutLoading, AddressOf ACTAppState_LayoutLoading


        Catch Ex As Exception
            LogError.Write(Ex, "Addhandlers")
        End Try
    End Sub

    Private Sub Removehandlers()
        Try

            ' Removing a handler that was never added has no effect, so this also runs safely
            ' before the first Addhandlers.
            RemoveHandler HostApplication.ApplicationState.LayoutChanged, AddressOf ACTAppState_LayoutChanged
            RemoveHandler HostApplication.ApplicationState.LayoutChanging, AddressOf ACTAppState_LayoutChanging
            RemoveHandler HostApplication.ApplicationState.LayoutLoaded, AddressOf ACTAppState_LayoutLoaded
            RemoveHandler HostApplication.ApplicationState.LayoutLoading, AddressOf ACTAppState_LayoutLoading

        Catch Ex As Exception
            LogError.Write(Ex, "RemoveHandler")
        End Try
    End Sub


#End Region

#Region "End Mainline"


    Private Sub AddComponent()

        Try

            ' In VB, Nothing compares equal to String.Empty, so an unset name also exits without
            ' building anything.
            If TableName = String.Empty Then
                Exit Sub
            Else

                Addhandlers()

                If usrComponentControlGeneric Is Nothing Then

                    ' Arguments are read from the properties at this moment, including
                    ' PreferencesImpact, whose getter builds the preferences object on first use.
                    ' ACT mode and the IMPACT_001 host type are fixed here.
                    usrComponentControlGeneric = New usrComponentControlGeneric(HostApplication, HostFramework, GallanexEnumorators.ApplicationMode.MODE_ACT, EntityTabMode, Me.ComponentStyle, ACTTableName, _
                                                               TableName, Me.EntityDisplayName, False, Me.PreferencesImpact, Me.Name, _
                                                               GallanexEnumorators.HostApplicationType.IMPACT_001, Me.ShowToolbar, Me.ShowModePanel)
                    usrComponentControlGeneric.Refresh()
                    Me.Controls.Add(usrComponentControlGeneric)
                    usrComponentControlGeneric.Dock = DockStyle.Fill
                    usrComponentControlGeneric.BringToFront()

                    ' Once the list fills the control, the design-time border is dropped.
                    Me.BorderStyle = Windows.Forms.BorderStyle.None
                End If

            End If

        Catch Ex As Exception
            ' A failed build turns the control light gray and logs the error. If the exception
            ' came before the list was assigned, the field stays Nothing and a later non-empty
            ' TableName tries again.
            Me.BackColor = Color.LightGray
            LogError.Write(Ex, "addControl")
        End Try
    End Sub

    Public Shared ReadOnly Property LayoutToolboxFriendlyName() As String
        Get
            ' Fixed text, the same for every instance.
            Return "I- List Generic"
        End Get
    End Property


    ''' <summary>
    ''' Starts True; RunWizard sets it True again around the dialog, then False once the dialog
    ''' returns.
    ''' </summary>
    Dim _RunDesignerWizard As Boolean = True
    Public Property RunDesignerWizard() As Boolean
        Get

            Return _RunDesignerWizard

        End Get
        Set(ByVal Value As Boolean)

            _RunDesignerWizard = Value

        End Set
    End Property

    Sub RunWizard()
        Try
            ' Acts only in the designer; at run time the call does nothing. Exceptions are
            ' swallowed here, and LoadPreferences already logs its own.
            If Me.DesignMode Then

                RunDesignerWizard = True

                LoadPreferences()

                RunDesignerWizard = False
            End If

        Catch ex As Exception

        End Try
    End Sub

    Friend Function LoadPreferences() As Boolean
        Try

            ' The wizard receives this control as well as the framework. Using disposes it on
            ' every path, including the cancel exit below.
            Using dialog As New wzdListComponent(HostFramework, Me)

            If dialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Me.ComponentStyle = dialog.ComponentStyle
                Me.ACTTableName = dialog.ACTTableName
                Me.ShowModePanel = dialog.ShowModePanel
                ' Setting TableName can build the list at once. It uses the style, table and mode
                ' panel set just above, and the ShowToolbar and EntityTabMode values that are
                ' current at that moment; ShowToolbar's setter passes the one below on to it.
                Me.TableName = dialog.TableName
                Me.ShowToolbar = dialog.ShowToolbar()
                Me.ShowAllRecords = dialog.ShowAllRecords
                ' Dock comes from the wizard and can replace the constructor's fixed starting size
                ' in the layout.
                Me.Dock = dialog.DockState

                ' The tab mode is assigned last, through its setter, so the view mapping,
                ' placeholder update and handler subscription happen after all other settings.
                ' Views not listed here pass LIST_001, which the setter then handles by its own
                ' rules.
                Select Case HostApplication.CurrentViewName

                    Case "Act.UI.IContactDetailView"

                        Me.EntityTabMode = GallanexEnumorators.EntityTabMode.LIST_001

                    Case "Act.UI.ICompanyDetailView"

                        Me.EntityTabMode = GallanexEnumorators.EntityTabMode.LIST_004

                    Case "Act.UI.IGroupDetailView"

                        Me.EntityTabMode = GallanexEnumorators.EntityTabMode.LIST_002

                    Case "Act.UI.IOpportunityDetailView"

                        Me.EntityTabMode = GallanexEnumorators.EntityTabMode.HISTORIES_008

                    Case Else
                        Me.EntityTabMode = GallanexEnumorators.EntityTabMode.LIST_001
                End Select


            Else
                ' Cancel turns the control light gray and returns False. Properties are left
                ' unchanged.
                Me.BackColor = Color.LightGray
                LoadPreferences = False
                Exit Function
            End If
            End Using

            Return True

        Catch ex As Exception
            LogError.Write(ex, "ComponentBaseGallanex:LoadPreferences")
        End Try
        ' Reached only after an exception, so a logged failure also returns False.
        LoadPreferences = False
    End Function
#End Region

#Region "Event"

    Private Sub ACTAppState_LayoutChanging(ByVal layoutFileInfo As LayoutFileInfo, ByVal cea As System.ComponentModel.CancelEventArgs)
        Try

        Catch Ex As Exception
            LogError.Write(Ex, "ACTAppState_LayoutChanging")
        End Try
    End Sub

    Private Sub ACTAppState_LayoutLoaded(ByVal layoutFileInfo As LayoutFileInfo)

        Try

            If Not usrComponentControlGeneric Is Nothing Then

                ' After a layout has loaded, the list receives the current tab mode, which
                ' EntityTabMode's setter may have derived from the view.
                usrComponentControlGeneric.EntityTabMode = Me.EntityTabMode

            End If

        Catch Ex As Exception
            LogError.Write(Ex, "ACTAppState_LayoutLoaded")
        End Try
    End Sub

    Private Sub ACTAppState_LayoutLoading(ByVal layoutFileInfo As LayoutFileInfo)
        'before a layout is loaded this event is fired

        Try


            ' Nothing to tear down when no list has been built.
            If usrComponentControlGeneric Is Nothing Then
                Exit Sub
            End If

            Dim ActWindowName As String = ""

            ' The parent form's title feeds the case tests below; without a parent form it stays
            ' empty.
            If Not Me.ParentForm Is Nothing Then
                ActWindowName = Me.ParentForm.Text
            End If

            'this status check for layout types but not views
            'each time the user switch Act! View 

            Select Case layoutFileInfo.layoutType
                Case LayoutType.CompanyDetailView And ActWindowName = "Company Detail"

                    ' Teardown order, the same in each case: drop the list's handlers, dispose its
                    ' view, detach it from Controls, dispose it, then clear the field. Clearing
                    ' the field lets the next non-empty TableName assignment build a new list.
                    usrComponentControlGeneric.RemoveAllHandlers()
                    usrComponentControlGeneric.DisposeView()
                    Me.Controls.Remove(usrComponentControlGeneric)
                    usrComponentControlGeneric.Dispose()
                    usrComponentControlGeneric = Nothing

                Case LayoutType.ContactDetailView And ActWindowName = "Contact Detail"

                    usrComponentControlGeneric.RemoveAllHandlers()
                    usrComponentControlGeneric.DisposeView()
                    Me.Controls.Remove(usrComponentControlGeneric)
                    usrComponentControlGeneric.Dispose()
                    usrComponentControlGeneric = Nothing

                Case LayoutType.GroupDetailView And ActWindowName = "Group Detail"

                    usrComponentControlGeneric.RemoveAllHandlers()
                    usrComponentControlGeneric.DisposeView()
                    Me.Controls.Remove(usrComponentControlGeneric)
                    usrComponentControlGeneric.Dispose()
                    usrComponentControlGeneric = Nothing

                Case LayoutType.OpportunityDetailView And ActWindowName = "Opportunity Detail"

                    usrComponentControlGeneric.RemoveAllHandlers()
                    usrComponentControlGeneric.DisposeView()
                    Me.Controls.Remove(usrComponentControlGeneric)
                    usrComponentControlGeneric.Dispose()
                    usrComponentControlGeneric = Nothing

                Case Else

            End Select

        Catch Ex As Exception
            LogError.Write(Ex, "ACTAppState_LayoutLoading")
        End Try
    End Sub

    Private Sub ACTAppState_LayoutChanged(ByVal layoutFileInfo As LayoutFileInfo)
        Try

        Catch Ex As Exception
            LogError.Write(Ex, "ACTAppState_LayoutChanged")
        End Try
    End Sub

#End Region

End Class
