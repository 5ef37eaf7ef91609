' Lazily builds and caches helper objects for the calendar control and exposes view settings that
' change its layout. The helpers are the custom entity managers for the extended activity and
' relation entities, the super tooltip and its settings. Reading SuperToolTip also reads
' SuperTipSettings, which pulls its footer image from imgMenu, so that image list must be filled
' first. Setting CurrentAppointment or ShowSuperToolTip has side effects on Schedule1's menus and
' the tooltip. VisibleStartDate picks the first visible date from the calendar, schedule or
' timeline, depending on ViewModeCurrent and a user preference.
Imports Janus.Windows.GridEX
Imports Janus.Windows.CalendarCombo
Imports Janus.Windows.Schedule
Imports Act.UI.Core
Imports Janus.Windows.TimeLine
Imports Janus.Windows.UI.CommandBars
Imports Janus.Windows.UI
Imports Janus.Windows.UI.Dock

Imports Gallanex.Common.Utilities
Imports pci = Act.Framework.CustomEntities.CustomEntityInstance
Imports pcv = Act.Framework.CustomEntities.CustomValue
Imports pct = Act.Framework.CustomEntities.CustomEntityType
Imports pam = Act.Framework.CustomEntities.CustomAttributeMember
Imports pcea = Act.Framework.CustomEntities.CustomEntityInstance
Imports Gallanex.Common.Classes


Partial Public Class UsrViewCalendar
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Declared WithEvents so handlers can attach with Handles clauses; the SuperToolTip property
    ''' creates it on first read.
    ''' </summary>
    Private WithEvents _SuperToolTip As Janus.Windows.Common.JanusSuperTip


#Region "calendar Variables"

    ''' <summary>
    ''' Untyped, so it returns Object. The first read asks HostFramework for the extended activity
    ''' entity's manager and caches it; setting Nothing makes the next read fetch it again.
    ''' </summary>
    Private Property EntityManagerExtended
        Get
            If _EntityManagerExtended Is Nothing Then
                _EntityManagerExtended = CustomSubEntity.GetEntityManager(Me.HostFramework, ACTData.GALLANEX_EXTENDED_ACTIVITY)
            End If
            Return _EntityManagerExtended
        End Get
        Set(ByVal value)
            _EntityManagerExtended = value
        End Set
    End Property
    ''' <summary>
    ''' Same lazy fetch for the relation entity, but with no setter, so once fetched the manager is
    ''' kept for the control's lifetime.
    ''' </summary>
    Private ReadOnly Property EntityManagerRelation
        Get
            If _EntityManagerRelation Is Nothing Then
                _EntityManagerRelation = CustomSubEntity.GetEntityManager(Me.HostFramework, ACTData.GALLANEX_RELATION_ENTITY_NAME)
            End If
            Return _EntityManagerRelation
        End Get
    End Property

#End Region

    Public Property CurrentAppointment() As ScheduleAppointment
        Get
            Return _CurrentAppointment
        End Get
        Set(ByVal value As ScheduleAppointment)
            _CurrentAppointment = value
            ' Rerunning the menu conditions on each assignment keeps Schedule1's menu state in
            ' step with the selected appointment.
            SetMenuConditions(Me.Schedule1)
        End Set
    End Property


    Public Property SuperTipSettings() As Janus.Windows.Common.SuperTipSettings
        Get
            ' Built once with the classic style, no word wrap and a footer image looked up by key
            ' in imgMenu; a value assigned through the setter skips these defaults.
            If _SuperTipSettings Is Nothing Then
                _SuperTipSettings = New Janus.Windows.Common.SuperTipSettings
                _SuperTipSettings.ToolTipStyle = Janus.Windows.Common.ToolTipStyle.Classic
                _SuperTipSettings.WordWrap = False
                _SuperTipSettings.FooterImage = imgMenu.Images("ColumnsAppointments.bmp")
                _SuperTipSettings.Image = Nothing

            End If
            Return _SuperTipSettings
        End Get
        Set(ByVal value As Janus.Windows.Common.SuperTipSettings)
            _SuperTipSettings = value

        End Set
    End Property
    Public Property ShowSuperToolTip() As Boolean
        Get
            Return _ShowSuperToolTip

        End Get
        Set(ByVal value As Boolean)
            _ShowSuperToolTip = value
            ' Both branches read SuperToolTip, so setting this flag either way creates and
            ' registers the tooltip if it does not exist yet.
            If (Not value) Then
                SuperToolTip.Enabled = False
            Else
                SuperToolTip.Enabled = True
            End If
        End Set
    End Property
    Public Property SuperToolTip() As Janus.Windows.Common.JanusSuperTip
        Get
            If _SuperToolTip Is Nothing Then

                _SuperToolTip = New Janus.Windows.Common.JanusSuperTip
                _SuperToolTip.HeaderFont = New Font("Arial", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                _SuperToolTip.FooterFont = New Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                _SuperToolTip.Font = New Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                _SuperToolTip.ForeColor = Color.Black
                ' The tip stays up for 10 seconds after it appears, and it appears after 1.75
                ' seconds of hovering.
                _SuperToolTip.AutoPopDelay = 10000            'This is in milisecconds
                _SuperToolTip.InitialDelay = 1750         'This is in milisecconds

                ' Attaching the settings to Schedule1 happens only in this lazy path; a tooltip
                ' assigned through the setter is not registered here.
                _SuperToolTip.SetSuperTip(Me.Schedule1, SuperTipSettings)

            End If
            Return _SuperToolTip
        End Get
        Set(ByVal value As Janus.Windows.Common.JanusSuperTip)
            _SuperToolTip = value
        End Set
    End Property
    Public Property isToolkitInstalled() As Boolean
        Get
            Return _isToolkitInstalled
        End Get
        Set(ByVal value As Boolean)
            _isToolkitInstalled = value
        End Set
    End Property

    Public ReadOnly Property GridExTaskList() As Janus.Windows.GridEX.GridEX
        Get
            ' Reaches through the nested task list control to its activities grid; nothing is
            ' cached.
            Return usrViewTaskList.usrGridEXActivities.GridExActivities
        End Get
    End Property

    Public Property EntityViewMode() As Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode
        Get
            Return _EntityViewMode
        End Get
        Set(ByVal value As Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode)
            _EntityViewMode = value
            ' Only ActivityDashboard changes the layout; other modes just store the value and do
            ' not make the hidden toolbar visible again.
            Select Case value
                Case GallanexEnumorators.EntityViewMode.ActivityDashboard
                    PanelStatesDashBoard(Me.UiPanelManager1)
                    Me.uicalendarToolbar.Visible = False
            End Select
        End Set
    End Property

    Friend Property EntityTabMode() As Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode
        Get
            Return _EntityTabMode
        End Get
        Set(ByVal value As Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode)
            _EntityTabMode = value
        End Set
    End Property


    Private Property TimeLineLastDate()
        Get
            Return _TimeLineLastDate
        End Get
        Set(ByVal value)
            _TimeLineLastDate = value
        End Set
    End Property
    ''' <summary>
    ''' Returns Object. In Schedule mode with the bold-dates preference equal to the exact string
    ''' TRUE, the result is the day before the calendar range starts. Otherwise, with no schedule
    ''' dates selected it is Schedule1.Date, else the start of the schedule range.
    ''' </summary>
    Private ReadOnly Property VisibleStartDate()
        Get

            Select Case ViewModeCurrent
                Case Gallanex.Common.Views.UsrViewCalendar.ViewMode.Schedule

                    If PreferencesCVP.GetValue("Calendar.BoldDatesMode") = "TRUE" Then
                        Return Me.calendar1.DatesRange.Start.AddDays(-1)
                    Else
                        If Me.Schedule1.Dates.Count = 0 Then
                            Return Me.Schedule1.Date
                        Else
                            Return Me.Schedule1.DateRange.Start
                        End If

                    End If
                Case Else
                    ' Every non-schedule mode uses the timeline: the time is dropped and one day
                    ' is subtracted, so a first date at 14:30 on the 10th gives midnight on the
                    ' 9th.
                    Return Me.Timeline1.FirstDate.Date.AddDays(-1)
            End Select


        End Get


    End Property


End Class
