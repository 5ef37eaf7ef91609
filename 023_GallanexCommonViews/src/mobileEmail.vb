' Builds a panel that keeps references to the host application and framework, detects whether
' toolkit plugin assemblies are present, and loads calendar, toolkit and extended-view preference
' objects from a per-support-folder path. The constructor runs InitializeComponent, stores the
' host references and modes, refreshes host handlers, checks the plugin folder, and then builds
' the preferences. LoadPreferences rebuilds those same preference objects and clears the cached
' project entity manager so its property reads the switch again. SetScheduleDefault is separate:
' it applies one fixed layout to any Janus Schedule passed in.
Imports Act.Framework.CustomEntities
Imports System.ComponentModel
Imports DevExpress.XtraPivotGrid
Imports Act.Shared.Collections
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Janus.Windows.UI.Dock
Imports Act.Framework
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.DocEngine
Imports Act.UI
Imports Act.UI.ActUI.Enumorators
Imports Act.UI.ActUI
Imports Janus.Windows.Schedule
Imports Gallanex.Common.UI


Public Class mobileEmail

#Region " Private Members "

    ''' <summary>
    ''' Set only by the constructor from its last argument.
    ''' </summary>
    Private ApplicationMode As ApplicationMode

#End Region


#Region " Public Members - Properties "

    Friend HostApplication As ActApplication
    Friend HostFramework As ActFramework

    ''' <summary>
    ''' Starts as View, and the constructor overwrites it through the EntityViewMode property.
    ''' </summary>
    Friend _EntityViewMode As EntityViewMode = EntityViewMode.View
#End Region


#Region " Public Members - Properties "

    Public Property EntityViewMode() As EntityViewMode
        Get
            Return _EntityViewMode
        End Get
        Set(ByVal value As EntityViewMode)
            _EntityViewMode = value
        End Set
    End Property

    Friend Property EntityTabMode() As EntityTabMode
        Get
            Return _EntityTabMode
        End Get
        Set(ByVal value As EntityTabMode)
            _EntityTabMode = value
        End Set
    End Property

    ''' <summary>
    ''' Starts as None until the constructor assigns the caller's tab mode.
    ''' </summary>
    Friend _EntityTabMode As EntityTabMode = EntityTabMode.None
    Private _isToolkitInstalled As Boolean = False

    Public Property isToolkitInstalled() As Boolean
        Get
            Return _isToolkitInstalled
        End Get
        Set(ByVal value As Boolean)
            _isToolkitInstalled = value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' These three stay Nothing when their construction throws, because each failure is only
    ''' logged, so readers must allow for Nothing.
    ''' </summary>
    Friend PreferencesCVP As Preferences_Calendar
    Friend Preferences As Preferences_Impact
    Friend PreferencesEntityExtended As Preferences_View

#Region " Public Methods "

    ''' <summary>
    ''' HostApplication arrives as Object and is assigned to an ActApplication field, so an argument
    ''' of another type fails the conversion here, before any preferences load.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Object, ByVal HostFramework As ActFramework, ByVal EntityViewMode As EntityViewMode, ByVal EntityTabMode As EntityTabMode, ByVal ApplicationMode As ApplicationMode)
        MyBase.New()
        Me.InitializeComponent()
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.EntityViewMode = EntityViewMode
        Me.EntityTabMode = EntityTabMode
        Me.ApplicationMode = ApplicationMode
        ' Runs after the host fields are set, because the handler routines test HostApplication
        ' for Nothing.
        AddHandlersForHost()
        'Check for Toolkit Cocnnectivity
        If Not System.IO.File.Exists(System.Windows.Forms.Application.StartupPath & "\Plugins\Gallanex.UI.Impact.v12.dll") And Not System.IO.File.Exists(System.Windows.Forms.Application.StartupPath & "\Plugins\Gallanex.UI.Impact.Tables.v12.dll") And Not System.IO.File.Exists(System.Windows.Forms.Application.StartupPath & "\Plugins\Gallanex.UI.Impact.TablesRuntime.v12.dll") Then
            ' The toolkit counts as missing only when none of the three plugin DLLs exists. If
            ' only the Tables DLL is present, the condition is False and the flag becomes True.
            isToolkitInstalled = False
        Else
            isToolkitInstalled = True
        End If

        Try
            ' The path is the preference root, then the support folder, then a calendar subfolder.
            ' The workgroup path and database name are passed alongside it.
            PreferencesCVP = New Preferences_Calendar(GetPreferencePath() & "\" & GallanexSupportFolder & "Gallanex.Views.Calendar\", Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString(), Me.HostFramework.CurrentDatabase.ToString())
        Catch ex As Exception
        LogError.Write(ex, "New:NewPreferences")
        End Try

        Try
            Me.Preferences = New Preferences_Impact(GetPreferencePath() & "\" & GallanexSupportFolder & "Gallanex.UI.Toolkit\", Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString(), Me.HostFramework.CurrentDatabase)
            Me.Preferences.CurrentDatabaseName = Me.HostFramework.CurrentDatabase
            ' This needs PreferencesCVP from the block above. If that construction failed, this
            ' line throws, the error is logged under NewPreferencesDIT, and Preferences itself
            ' stays assigned.
            Me.PreferencesCVP.SharedPreferences = Me.Preferences.SharedPreferences
        Catch ex As Exception
        LogError.Write(ex, "New:NewPreferencesDIT")
        End Try
    End Sub

    Private Sub AddHandlersForHost()
        ' Removing first means calling AddHandlersForHost more than once does not stack duplicate
        ' handlers.
        RemoveHandlersForHost()

        If (Not Me.HostApplication Is Nothing) Then

        End If
    End Sub

    Private Sub RemoveHandlersForHost()

        If (Not Me.HostApplication Is Nothing) Then

        End If
    End Sub

    Public Sub SavePreferences()
        ' The public overload always passes False for Refresh.
        Me.SavePreferences(False)
    End Sub

    Private Sub SavePreferences(ByVal Refresh As Boolean)
        Try

        Catch ex As Exception
        LogError.Write(ex, "usrViewCalendar:SavePreferences")
        End Try
    End Sub

#End Region

#Region " Shared Category Combo "

    Friend _EntityManagerProject As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Friend Property EntityManagerProject() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            ' A cached manager is returned directly. LoadPreferences clears the cache so the
            ' preference switch is consulted again.
            If Not Me._EntityManagerProject Is Nothing Then
                Return Me._EntityManagerProject
            Else
                ' The key is the current database name followed by ".ActivityTracking.Switch", for
                ' example "Sales.ActivityTracking.Switch" for a database named Sales. This
                ' requires Preferences to be non-Nothing.
                If Me.Preferences.GetValue(HostFramework.CurrentDatabase & ".ActivityTracking.Switch") = "TRUE" Then

                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal Value As CustomSubEntityManager(Of CustomSubEntityGallanex))
            Me._EntityManagerProject = Value
        End Set
    End Property
#End Region

    Public Sub LoadPreferences(ByVal UsrViewCalendar As UsrViewCalendar)
        ' Clearing the cache first forces EntityManagerProject to re-evaluate against the
        ' preferences rebuilt below.
        Me._EntityManagerProject = Nothing
        Try
            Me.PreferencesCVP = New Preferences_Calendar(GetPreferencePath() & "\" & GallanexSupportFolder & "Gallanex.Views.Calendar\", Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString(), Me.HostFramework.CurrentDatabase.ToString())
        Catch ex As Exception
            LogError.Write(ex, "usrViewCalendarLoadPreferences:NewPreferences")
        End Try

        Try
            Me.Preferences = New Preferences_Impact(GetPreferencePath() & "\" & GallanexSupportFolder & "Gallanex.UI.Toolkit\", Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString(), Me.HostFramework.CurrentDatabase)
            Me.Preferences.CurrentDatabaseName = Me.HostFramework.CurrentDatabase
            ' As in the constructor, the shared-preferences value flows from the toolkit
            ' preferences into the calendar preferences. The next block depends on this order.
            Me.PreferencesCVP.SharedPreferences = Me.Preferences.SharedPreferences
        Catch ex As Exception
            LogError.Write(ex, "usrViewCalendarLoadPreferences:NewPreferencesDIT")
        End Try

        Try
            ' Reads PreferencesCVP.SharedPreferences after it was copied above. A value equal to
            ' "TRUE" yields True, and anything else yields False. The extended view is built for
            ' the GALLANEX_EXTENDED_ACTIVITY entity with an empty final argument.
            Me.PreferencesEntityExtended = New Preferences_View(GetPreferencePath() & "\" & GallanexSupportFolder & "Gallanex.UI.Toolkit\", Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString(), Me.HostFramework.CurrentDatabase, ACTData.GALLANEX_EXTENDED_ACTIVITY, IIf(Me.PreferencesCVP.SharedPreferences = "TRUE", True, False), String.Empty)
        Catch ex As Exception
            LogError.Write(ex, "usrViewCalendarLoadPreferences:PreferencesEntityExtended")
        End Try

        Try

        Catch ex As Exception
            LogError.Write(ex, "UsrViewCalendar:LoadPreferences")
        End Try

    End Sub

    ''' <summary>
    ''' Each property is set in sequence inside one Try. If a setting throws, the ones before it
    ''' remain applied, the rest are skipped, and the exception is discarded without logging.
    ''' </summary>
    Public Sub SetScheduleDefault(ByVal sched As Schedule)
        Try
            sched.AcceptsTab = True

            sched.AddNewMode = Janus.Windows.Schedule.AddNewMode.ClickOnDate
            sched.AllDayEventsAlignment = StringAlignment.Near
            sched.AllowDragInNonWorkingTime = True
            ' Occurrences and series can be dragged and copied, while delete, drop and edit stay
            ' disabled below.
            sched.AllowAppointmentDrag = AllowAppointmentDrag.AllowOccurrenceDrag Or AllowAppointmentDrag.AllowSeriesDrag Or AllowAppointmentDrag.AllowCopy
            sched.AllowDayResize = False
            sched.AllowDelete = False
            sched.AllowDrop = False
            sched.AllowEdit = False
            sched.AppointmentsPrefix = String.Empty
            ' New System.Drawing.Color is the default structure, which is Color.Empty, so
            ' appointment backgrounds get no explicit colour or gradient.
            sched.AppointmentsFormatStyle.BackColor = New System.Drawing.Color
            sched.AppointmentsFormatStyle.BackColorGradient = New System.Drawing.Color
            sched.AppointmentsFormatStyle.BackgroundGradientMode = BackgroundGradientMode.None
            sched.AppointmentsFormatStyle.BackColor = New System.Drawing.Color
            sched.AppointmentsFormatStyle.BackColorGradient = New System.Drawing.Color
            sched.AppointmentsFormatStyle.BackgroundGradientMode = BackgroundGradientMode.None
            sched.BorderStyle = Janus.Windows.Schedule.BorderStyle.None
            sched.ClockStyle = ClockStyle.Clock
            sched.CompressWeekEnds = True
            sched.ContinuousScroll = True
            sched.CustomDateFormat = String.Empty
            sched.DayColumns = -1
            sched.DayNavigationButtons = True
            ' Working hours run from 7 to 19. FirstVisibleTime below is set to 07:00 to match
            ' DayStartHour, so the day view opens at the start of working time.
            sched.DayEndHour = 19
            sched.DayStartHour = 7
            sched.Dock = DockStyle.Fill

            sched.FirstVisibleTime = TimeSpan.Parse("07:00:00")

            sched.FirstDayOfWeek = ScheduleDayOfWeek.Sunday
            sched.HeaderAppearance = Janus.Windows.Schedule.Appearance.Office2003
            sched.HiddenAppointmentMode = HiddenAppointmentMode.Collapse
            sched.HideSelection = Janus.Windows.Schedule.HideSelection.Never
            sched.HighlightCurrentTime = Janus.Windows.Schedule.TriState.True
            sched.HourEvenOdd = HourEvenOdd.TwoColors
            sched.Interval = Interval.ThirtyMinutes
            sched.MaxAllDayRows = 5
            sched.MultiSelect = True
            sched.OfficeColorScheme = Janus.Windows.Schedule.OfficeColorScheme.Custom
            ' Equal red, green and blue values of 234 give a light grey, used because
            ' OfficeColorScheme is Custom.
            sched.OfficeCustomColor = System.Drawing.Color.FromArgb(CType(234, Byte), CType(234, Byte), CType(234, Byte))
            ' Seven areas are combined with Or into one flag value and cast back to
            ' OwnerDrawnArea, so all of them are drawn by the owner.
            sched.OwnerDrawnArea = CType(((((((OwnerDrawnArea.Command Or OwnerDrawnArea.HScrollBar) _
                        Or OwnerDrawnArea.Calendar) _
                        Or OwnerDrawnArea.ViewNavigator) _
                        Or OwnerDrawnArea.VScrollBar) _
                        Or OwnerDrawnArea.TimeNavigator) _
                        Or OwnerDrawnArea.TimeScale), OwnerDrawnArea)
            sched.RowHeight = 20
            sched.ShowAllDayArea = True
            sched.ShowAllDayAreaScrollBar = Janus.Windows.Schedule.TriState.True
            sched.ShowFindAppointmentButtons = False
            sched.ShowMinutesInTimeNavigator = True
            sched.ShowOwnerList = True
            sched.ShowOwnersHeader = True
            sched.ShowTimeAsClocks = False
            sched.ShowTimeHintOnAppointments = TimeHintOnAppointments.Normal
            sched.ShowToolTips = True
            sched.ShowWeekHeaders = Janus.Windows.Schedule.TriState.Default
            sched.TimeFormat = TimeFormat.PrefixZeros
            sched.VerticalScrollPosition = 2
            ' The control opens in single-day view with 30-minute rows of height 20.
            sched.View = ScheduleView.Day
            sched.ViewNavigationMode = Janus.Windows.Schedule.TriState.True
            sched.VisualStyleAreas.AllDayAreaStyle = Janus.Windows.Schedule.VisualStyle.Simple
            sched.VisualStyle = Janus.Windows.Schedule.VisualStyle.Simple

            ' Set last so the control lands on today's date, with the time part dropped, after all
            ' view settings are in place.
            sched.Date = Now.Date

        Catch ex As Exception
        End Try
    End Sub
    
End Class
