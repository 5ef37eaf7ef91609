' Supplies the calendar view's settings and lazily built helpers. It finds the project custom
' table by matching a per-database preference against the available view rows, and caches custom
' sub-entity managers for the project, extended activity and relation tables. It builds the
' schedule super tooltip on first use and refreshes menu state when the current appointment
' changes. It also works out the visible date range from whichever schedule or timeline mode is
' active. Most values are read from Preferences or PreferencesCVP, keyed by the current database
' name.
Imports System.Data.OleDb
Imports System.IO
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.Shared
Imports DevExpress.Utils
Imports Janus
Imports Janus.Data
Imports Janus.Windows
Imports Janus.Windows.CalendarCombo
Imports Janus.Windows.Common
Imports Janus.Windows.GridEX
Imports Janus.Windows.GridEX.EditControls
Imports Janus.Windows.Schedule
Imports Microsoft.Win32.TaskScheduler
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.Sql
Imports Gallanex.UI.Designer
Imports Gallanex.Common.Classes.ScheduledTasks
Imports Gallanex.Common.Utilities

Partial Public Class UsrViewCalendar
    Inherits System.Windows.Forms.UserControl

#Region "Variables and Properties"

    ''' <summary>
    ''' Declared WithEvents so that event handlers attach to whichever tip the SuperToolTip property
    ''' creates or is assigned.
    ''' </summary>
    Private WithEvents _SuperToolTip As JanusSuperTip

    ''' <summary>
    ''' Matches only when the switch preference is exactly "TRUE" and isToolkitInstalled is set; the
    ''' first view row whose ViewCustomTableName equals the stored custom table name, ignoring case,
    ''' is returned, otherwise Nothing.
    ''' </summary>
    Private ReadOnly Property ProjectViewsRow() As ModuleOptions.AvailViewsRow
        Get
            'test if Activity Tracking is on and we have a toolkit
            If Preferences.GetValue(HostFramework.CurrentDatabase & ".ActivityTracking.Switch") = "TRUE" AndAlso isToolkitInstalled = True Then
                For Each R As ModuleOptions.AvailViewsRow In AvailViewsDataTable.Rows
                    ' Both sides are upper-cased, so "Projects" and "PROJECTS" match; the
                    ' preference is read again on every pass of the loop.
                    If Preferences.GetValue(HostFramework.CurrentDatabase & ".ActivityTracking.CustomTable").ToUpper = R.ViewCustomTableName.ToUpper Then
                        Return R
                    End If
                Next
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' A configured table name is returned only if a matching view row exists; a name with no row,
    ''' or tracking switched off, yields Nothing.
    ''' </summary>
    Public ReadOnly Property EntityNameProject() As String
        Get
            If (Not ProjectViewsRow Is Nothing) Then
                Return Preferences.GetValue(HostFramework.CurrentDatabase & ".ActivityTracking.CustomTable")
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Kept in PreferencesCVP rather than Preferences, under a key prefixed with the current
    ''' database name, so each database keeps its own field.
    ''' </summary>
    Friend Property EntityNameProjectDeductField() As String
        Get
            Return PreferencesCVP.GetValue(HostFramework.CurrentDatabase & ".Project.Deduct.Field")
        End Get
        Set(ByVal value As String)
            PreferencesCVP.SetValue(HostFramework.CurrentDatabase & ".Project.Deduct.Field", value)
        End Set
    End Property

    ''' <summary>
    ''' Once a manager is cached it is returned at once, even if the switch preference has since
    ''' been turned off.
    ''' </summary>
    Friend Property EntityManagerProject() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            If Not _EntityManagerProject Is Nothing Then Return _EntityManagerProject
            If Preferences.GetValue(HostFramework.CurrentDatabase & ".ActivityTracking.Switch") = "TRUE" Then
                ' In Visual Basic a Nothing string compares equal to String.Empty, so a Nothing
                ' name from EntityNameProject also takes the Else branch.
                If EntityNameProject <> String.Empty Then
                    If _EntityManagerProject Is Nothing Then
                        Dim Descriptor As CustomEntityDescriptor = Classes.CustomSubEntity.GetCustomEntityDescriptor(HostFramework, EntityNameProject)
                        ' If no descriptor is found, nothing is cached and Nothing is returned, so
                        ' the next read tries the lookup again.
                        If Not Descriptor Is Nothing Then _EntityManagerProject = HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(Descriptor)
                    End If
                    Return _EntityManagerProject
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As CustomSubEntityManager(Of CustomSubEntityGallanex))
            _EntityManagerProject = Value
        End Set
    End Property
    ''' <summary>
    ''' Each read builds a new bitmap: the embedded default, replaced by a .jpg named after the
    ''' managed entity if one exists in the workgroup's Gallanex\Toolkit folder.
    ''' </summary>
    Friend ReadOnly Property EntityManagerProjectBitmap() As Bitmap
        Get
            'Loads up the Project Fields table bitmap from the embedded resources
            Dim bmp As Bitmap = Nothing
            bmp = Images.GetEmbeddedBitmapTransparent("NavBarCustomTable.bmp")
            'Looks for a  .jpg image with the same name as the table
            If Not Me.EntityManagerProject Is Nothing Then
                ' For an entity named "Projects" this gives the workgroup path followed by
                ' \Gallanex\Toolkit\Projects.jpg.
                Dim Path As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\" & Me.EntityManagerProject.ManagedEntity.Name & ".jpg"
                If File.Exists(Path) Then
                    ' FileShare.ReadWrite lets the image be opened even while another process
                    ' holds the file open for writing.
                    Using fs As FileStream = New FileStream(Path, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                        Using img As Image = Image.FromStream(fs)
                            ' Image.FromStream needs its stream to stay open for the image's
                            ' lifetime, so the image is copied into a standalone Bitmap before
                            ' both are disposed.
                            bmp = New Bitmap(img)
                        End Using
                    End Using
                End If
            End If
            Return bmp
        End Get
    End Property
    Private Property PreferencesEntity() As Preferences_View
        Get
            Return _PreferencesEntity
        End Get
        Set(ByVal value As Preferences_View)
            _PreferencesEntity = value
        End Set
    End Property
    Private Property EntityBindingSource() As BindingSource
        Get
            Return _EntityBindingSource
        End Get
        Set(ByVal value As BindingSource)
            _EntityBindingSource = value
        End Set
    End Property

    ''' <summary>
    ''' Created on first read from the extended activity entity name; assigning Nothing makes the
    ''' next read create it again.
    ''' </summary>
    Private Property EntityManagerExtended() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            If _EntityManagerExtended Is Nothing Then
                _EntityManagerExtended = Classes.CustomSubEntity.GetEntityManager(HostFramework, ACTData.GALLANEX_EXTENDED_ACTIVITY)
            End If
            Return _EntityManagerExtended
        End Get
        Set(ByVal value As CustomSubEntityManager(Of CustomSubEntityGallanex))
            _EntityManagerExtended = value
        End Set
    End Property

    ''' <summary>
    ''' Cached after the first non-Nothing lookup; a Nothing result is not cached, so later reads
    ''' retry.
    ''' </summary>
    Private ReadOnly Property EntityManagerRelation() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            If _EntityManagerRelation Is Nothing Then
                _EntityManagerRelation = Classes.CustomSubEntity.GetEntityManager(HostFramework, ACTData.GALLANEX_RELATION_ENTITY_NAME)
            End If
            Return _EntityManagerRelation
        End Get
    End Property

    ''' <summary>
    ''' The setter calls SetMenuConditions(Schedule1) on every assignment, even one that repeats the
    ''' same appointment, so the menus follow the selection.
    ''' </summary>
    Property CurrentAppointment() As ScheduleAppointment
        Get
            Return _CurrentAppointment
        End Get
        Set(ByVal Value As ScheduleAppointment)
            _CurrentAppointment = Value
            SetMenuConditions(Schedule1)
        End Set
    End Property
    ''' <summary>
    ''' The first read creates standalone, non-wrapping settings with the ColumnsAppointments footer
    ''' image from imgMenu and no main image.
    ''' </summary>
    Public Property SuperTipSettings() As SuperTipSettings
        Get
            If _SuperTipSettings Is Nothing Then
                _SuperTipSettings = New SuperTipSettings
                _SuperTipSettings.ToolTipStyle = ToolTipStyle.JanusStandaloneSuperTip
                _SuperTipSettings.WordWrap = False
                _SuperTipSettings.FooterImage = Me.imgMenu.Images("ColumnsAppointments.bmp")
                _SuperTipSettings.Image = Nothing
            End If
            Return _SuperTipSettings
        End Get
        Set(ByVal Value As SuperTipSettings)
            _SuperTipSettings = Value
        End Set
    End Property


    ''' <summary>
    ''' Setting this toggles SuperToolTip.Enabled, which creates and attaches the tooltip if it does
    ''' not exist yet.
    ''' </summary>
    Property ShowSuperToolTip() As Boolean
        Get
            Return _ShowSuperToolTip
        End Get
        Set(ByVal Value As Boolean)
            _ShowSuperToolTip = Value
            If Value = False Then
                SuperToolTip.Enabled = False
            Else
                SuperToolTip.Enabled = True
            End If
        End Set
    End Property
    ''' <summary>
    ''' The first read creates the tip with its fonts and an auto-pop delay of 10000 and initial
    ''' delay of 1750, then binds it to Schedule1 using SuperTipSettings, which is itself created on
    ''' demand.
    ''' </summary>
    Property SuperToolTip() As JanusSuperTip
        Get
            If _SuperToolTip Is Nothing Then
                _SuperToolTip = New JanusSuperTip()
                _SuperToolTip.HeaderFont = New Font("Arial", 18, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                _SuperToolTip.FooterFont = New Font("Microsoft Sans Serif", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                _SuperToolTip.Font = New Font("Microsoft Sans Serif", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                _SuperToolTip.ForeColor = System.Drawing.Color.Black
                _SuperToolTip.AutoPopDelay = 10000
                _SuperToolTip.InitialDelay = 1750
                _SuperToolTip.SetSuperTip(Schedule1, SuperTipSettings)
            End If
            Return _SuperToolTip
        End Get
        Set(ByVal Value As JanusSuperTip)
            _SuperToolTip = Value
        End Set
    End Property

    'If the toolkit is installed this is set to true
    Public Property isToolkitInstalled() As Boolean
        Get
            Return _isToolkitInstalled
        End Get
        Set(ByVal Value As Boolean)
            _isToolkitInstalled = Value
        End Set
    End Property

    ''' <summary>
    ''' Reaches into the task list control's nested activities grid, so it depends on that child
    ''' control being built.
    ''' </summary>
    Public ReadOnly Property GridExTaskList() As Janus.Windows.GridEX.GridEX
        Get
            Return usrViewTaskList.usrGridEXActivities.GridExActivities
        End Get
    End Property
    Public Property EntityViewMode() As GallanexEnumorators.EntityViewMode
        Get
            Return _EntityViewMode
        End Get
        Set(ByVal value As GallanexEnumorators.EntityViewMode)
            _EntityViewMode = value
        End Set
    End Property

    Friend Property EntityTabMode() As GallanexEnumorators.EntityTabMode
        Get
            Return _EntityTabMode
        End Get
        Set(ByVal Value As GallanexEnumorators.EntityTabMode)
            _EntityTabMode = Value
        End Set
    End Property

    ''' <summary>
    ''' The setter runs CDate on the value, so a date string is parsed, a non-date value throws, and
    ''' Nothing becomes the default Date.
    ''' </summary>
    Private Property TimeLineLastDate() As Object
        Get
            Return _TimeLineLastDate
        End Get
        Set(ByVal Value As Object)
            _TimeLineLastDate = CDate(Value)
        End Set
    End Property

    ''' <summary>
    ''' In bold-dates mode this is the day before calendar1's range start. Otherwise it is
    ''' Schedule1.Date when no multiple dates are selected, or the start of Schedule1's DateRange.
    ''' In timeline mode it is the day before the first date.
    ''' </summary>
    Private ReadOnly Property VisibleStartDate() As Object
        Get
            If ViewModeCurrent = ViewMode.Schedule Then
                If Me.PreferencesCVP.GetValue("Calendar.BoldDatesMode") = "TRUE" Then
                    Return calendar1.DatesRange.Start.AddDays(-1)
                Else
                    If Schedule1.Dates.Count = 0 Then
                        Return Schedule1.Date
                    Else
                        Return Schedule1.DateRange.Start
                    End If
                End If
            Else
                Return (Timeline.FirstDate.Date).AddDays(-1)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Non-bold schedule mode ends one second before the midnight after the last day, so a range
    ''' ending on day D gives D at 23:59:59. Bold-dates mode adds a whole day after calendar1's
    ''' range end, and timeline mode gives the midnight after LastDate.
    ''' </summary>
    Private ReadOnly Property VisibleEndDate() As Object
        Get
            If ViewModeCurrent = ViewMode.Schedule Then
                If Me.PreferencesCVP.GetValue("Calendar.BoldDatesMode") = "TRUE" Then
                    Return calendar1.DatesRange.[End].AddDays(1)
                Else
                    If Schedule1.Dates.Count = 0 Then
                        Return Schedule1.Date.AddDays(1).AddSeconds(-1)
                    Else
                        Return Schedule1.DateRange.[End].AddDays(1).AddSeconds(-1)
                    End If
                End If
            Else
                Return Timeline.LastDate.Date.AddDays(1)
            End If
        End Get
    End Property
    Public ReadOnly Property ActivityTableName() As String
        Get
            Return ACTData.GetTableName(ACTData.ACTTableName.ACTIVITYTABLENAME)
        End Get
    End Property
    ''' <summary>
    ''' The stored divider "(none)" becomes a single space; any other divider is padded with a space
    ''' on each side, so "-" becomes " - ".
    ''' </summary>
    Private Function GetDividerCharacter() As String
        Dim divider As String
        divider = Me.PreferencesCVP.GetValue("Schedule.FieldDivider").ToString()
        If divider = "(none)" Then
            divider = " "
        Else
            divider = " " & divider & " "
        End If
        Return divider
    End Function

    ''' <summary>
    ''' An empty preference gives 5; any other stored text goes through Convert.ToInt32, which
    ''' throws if it is not numeric.
    ''' </summary>
    Friend Property WorkWeekDaysCount() As Integer
        Get
            Dim DaysCount As Integer = 5
            If Me.PreferencesCVP.GetValue("Schedule.WorkWeek.DayCount") = String.Empty Then
                DaysCount = 5
            Else
                DaysCount = Convert.ToInt32(Me.PreferencesCVP.GetValue("Schedule.WorkWeek.DayCount"))
            End If

            Return DaysCount
        End Get
        Set(ByVal value As Integer)
            ' Only values from 1 to 99 are stored; anything else is ignored without an error, and
            ' the previous setting stays.
            If value > 0 And value < 100 Then
                Me.PreferencesCVP.SetValue("Schedule.WorkWeek.DayCount", value)
            End If
        End Set
    End Property
#End Region

End Class
