' Shows a clock inside the Act host application as an analog face, a digital text box or both, for
' the current contact's local time, a fixed world label or a bound Act field. Timer1 calls
' RefreshUI each second while the contact detail view is showing; in ContactLocal mode RefreshUI
' calls GetLocalTime, which turns the contact's latitude and longitude into a Windows time zone
' and stores the result in localtime. The hand timers turn localtime into angles and repaint. Two
' Paint handlers draw first the frame and border, then the face and hands. Addhandlers and
' RemoveHandlers keep every subscription paired.
Imports System.Drawing.Drawing2D
Imports System.ComponentModel
Imports System.Drawing.Imaging
Imports GeoTimeZone
Imports Act.Framework.CustomEntities
Imports DevExpress.XtraEditors

Namespace CustomControls
Partial Public Class BaseControlClock


#Region "OnDrawAnalogClock"

    Dim imgNotEnabled As Bitmap = Nothing
    Dim imgNotVisible As Bitmap = Nothing

    Private _isEnabled As Boolean = True
    Private _isVisible As Boolean = True

    ''' <summary>
    ''' Label created by RefreshDesignUI to show the bound field name at design time. It stays
    ''' Nothing until that method runs, which happens only from the designer paths (the Fieldname
    ''' setter in design mode and LoadPreferences).
    ''' </summary>
    Friend lblActField As Label
    ''' <summary>
    ''' _FontDefault is only exposed through FontDefault; _fonts is the one the Fonts setter pushes
    ''' to txtDigital and to the control itself.
    ''' </summary>
    Private _FontDefault As New Font("Tahoma", 10, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Private _fonts As New Font("Tahoma", 10, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))

    ''' <summary>
    ''' Roles of the timers. _tmrTime recomputes all hand angles each second, or every 100 ms in
    ''' Rapid mode. _tmrTick is a one-shot that settles the Default second hand 50 ms after its
    ''' overshoot. _tmrLoad runs the start-up sweep. _tmrFade steps the hover fade. Handlers are
    ''' attached by Addhandlers rather than Handles clauses, so they follow whichever instance the
    ''' field holds when Addhandlers runs.
    ''' </summary>
    Dim WithEvents _tmrTime As New Timer
    Dim WithEvents _tmrTick As New Timer
    Dim WithEvents _tmrLoad As New Timer
    ''' <summary>
    ''' Hand bitmaps, loaded from resources by both constructors. Each is drawn as a 13x129 image,
    ''' rotated about the face's pivot point.
    ''' </summary>
    Dim _imgS As Image
    Dim _imgM As Image
    Dim _imgH As Image
    ''' <summary>
    ''' Hand angles in degrees, applied through Graphics.RotateTransform, which turns clockwise on
    ''' screen. Each hour adds 30 to the hour hand and each minute adds 6 to the minute hand, so 0
    ''' means the top of the hour.
    ''' </summary>
    Dim _angleS As Single
    Dim _angleM As Single
    Dim _angleH As Single
    ''' <summary>
    ''' Read only for its OSVersion string, which the hand drawers test when a hand sits at exactly
    ''' 180 degrees.
    ''' </summary>
    Dim _ComInfo As New Microsoft.VisualBasic.Devices.ComputerInfo
    ''' <summary>
    ''' The tick style also sets _tmrTime's interval through the SecondTick setter.
    ''' </summary>
    Dim _secTick As SecondTicks = SecondTicks.Default
    ''' <summary>
    ''' _style backs the Style property. Sizing, drawing and the wizard all read _clockStyle,
    ''' through ClockStyle, instead.
    ''' </summary>
    Dim _style As Styles = Styles.Analog
    Dim _clockStyle As Styles = Styles.Analog
    ''' <summary>
    ''' Picks the RefreshUI branch: contact-local time, the fixed world label, or a bound field
    ''' value.
    ''' </summary>
    Dim _clockDisplayType As DisplayType = DisplayType.ContactLocal
    ''' <summary>
    ''' Start-up sweep state, computed in the parameterless constructor. _loadTimeframe is the
    ''' minute hand's target angle. _loadHAngle and _loadMAngle are the degrees the hour and minute
    ''' hands advance on each _tmrLoad tick.
    ''' </summary>
    Dim _loadTimeframe As Single
    Dim _loadHAngle As Single
    Dim _loadMAngle As Single
    Dim _loadSAngle As Single

    ''' <summary>
    ''' Set to 1 when the hour hand's start angle exceeds the minute hand's, otherwise 3. For
    ''' example, 3:10 gives 90 against 60, so 1.
    ''' </summary>
    Dim _loadMod As Integer
    ''' <summary>
    ''' Read by AnalogClock_Paint to draw or skip the second hand, and by RefreshUI to pick the long
    ''' or short time format.
    ''' </summary>
    Dim _ShowSecond As Boolean = True
    Dim _AdvancedMode As Boolean = False
    ''' <summary>
    ''' _FadeFocus switches the face and hand drawers to the alpha-blended path. _FadeStatus gives
    ''' the fade direction. _FadeAlpha is the hands' alpha, kept between 0.5 and 1 by _tmrFade_Tick,
    ''' and starts at the resting 0.5.
    ''' </summary>
    Dim _FadeFocus As Boolean = True
    Dim _FadeStatus As FadeStatus = FadeStatus.Out
    Dim _FadeAlpha As Single = 0.5F
    Dim WithEvents _tmrFade As New Timer
    ''' <summary>
    ''' Offset added to the displayed time. Only its Hours and Minutes parts enter the angle
    ''' formulas: hours are wrapped by Mod 12, but minutes are not normalized. For example, 50
    ''' minutes plus a 20-minute span gives a minute angle of 420, one full turn past 60.
    ''' </summary>
    Dim _span As TimeSpan = New TimeSpan(0, 0, 0)
    Dim _State As String

    Private Enum FadeStatus
        [In]
        Out
    End Enum


    ''' <summary>
    ''' Second-hand motion. Default jumps 3 degrees past the second and settles back 50 ms later.
    ''' Original jumps straight to the second. Rapid moves with the milliseconds at a 100 ms timer
    ''' interval.
    ''' </summary>
    Enum SecondTicks
        [Default]
        Rapid
        Original
    End Enum


    ''' <summary>
    ''' Analog is a 130x130 face, Digital is only the text box, and Both is the face with the text
    ''' box docked below it. BaseControl_Paint sizes the control from this value.
    ''' </summary>
    Enum Styles
        Analog
        Digital
        Both
    End Enum

    ''' <summary>
    ''' ContactLocal shows the current contact's time from its coordinates. World shows a fixed
    ''' label. Field reads the bound Act field for the active table.
    ''' </summary>
    Enum DisplayType
        ContactLocal
        World
        Field
    End Enum

    ''' <summary>
    ''' Stored only; BaseControl_Paint and the Draw methods test ClockStyle, not this property.
    ''' </summary>
    <Description("Get or set the style of the Clock")> _
    <Category("Features")> _
    <DefaultValue(GetType(Styles), "Analog")> _
    Public Property Style() As Styles
        Get
            Return _style
        End Get
        Set(ByVal value As Styles)
            _style = value
        End Set
    End Property
    ''' <summary>
    ''' Rapid drops _tmrTime to 100 ms so each tick can place the second hand by milliseconds. Every
    ''' other choice restores one tick per second.
    ''' </summary>
    <Description("Get or set the second tick's style")> _
    <Category("Features")> _
    <DefaultValue(GetType(SecondTicks), "Default")> _
    Public Property SecondTick() As SecondTicks
        Get
            Return _secTick
        End Get
        Set(ByVal value As SecondTicks)
            _secTick = value

            Select Case value
                Case SecondTicks.Rapid
                    _tmrTime.Interval = 100
                Case Else
                    _tmrTime.Interval = 1000
            End Select
        End Set
    End Property
    <Description("Get or set the second visibility")> _
<Category("Features")> _
<DefaultValue(True)> _
    Public Property ShowSeconds() As Boolean
        Get
            Return _ShowSecond
        End Get
        Set(ByVal value As Boolean)
            _ShowSecond = value
        End Set
    End Property
    <Browsable(False)> _
    Public Property AdvancedMode() As Boolean
        Get
            Return _AdvancedMode
        End Get
        Set(ByVal value As Boolean)
            _AdvancedMode = value
        End Set
    End Property
    ''' <summary>
    ''' Refresh repaints at once, so switching between the blended and plain image paths shows
    ''' immediately.
    ''' </summary>
    <Description("Enable fade focus effect")> _
<Category("Features")> _
<DefaultValue(True)> _
    Public Property EnableFadeFocus() As Boolean
        Get
            Return _FadeFocus
        End Get
        Set(ByVal value As Boolean)
            _FadeFocus = value
            Me.Refresh()
        End Set
    End Property
    ''' <summary>
    ''' Takes effect on the next _tmrTime or _tmrLoad tick, since both recompute the angles from
    ''' localtime plus this span.
    ''' </summary>
    <Description("Set clock time span against current time")> _
<Category("Features")> _
<DefaultValue(GetType(TimeSpan), "00:00:00")> _
    Public Property ClockSpan() As TimeSpan
        Get
            Return _span
        End Get
        Set(ByVal value As TimeSpan)
            _span = value
        End Set
    End Property


#End Region

#Region "OnDrawDigitalClock"

    <Category("Custom"), Description("Set the default font of the memo control"), Browsable(True)> _
    Public Property FontDefault() As Drawing.Font
        Get
            Return _FontDefault
        End Get
        Set(ByVal Value As Drawing.Font)
            _FontDefault = Value
        End Set
    End Property

    ''' <summary>
    ''' Font height also drives the control's height in Digital and Both styles, through
    ''' BaseControl_Paint.
    ''' </summary>
    <Category("Appearance")> _
    Public Property Fonts() As System.Drawing.Font
        Get
            Return _fonts
        End Get
        Set(ByVal value As System.Drawing.Font)
            _fonts = value
            txtDigital.Font = value
            Me.Font = _fonts
            ' In the designer txtDigital is invalidated separately, because the control's own
            ' Invalidate without arguments does not repaint child controls.
            If Me.DesignMode = True Then txtDigital.Invalidate()
            Me.Invalidate()
        End Set
    End Property

    <Browsable(False)> _
    Public Property isEnabled() As Boolean
        Get
            Return _isEnabled
        End Get
        Set(ByVal value As Boolean)
            _isEnabled = value
        End Set
    End Property
    <Browsable(False)> _
    Public Property isVisible() As Boolean
        Get
            Return _isVisible
        End Get
        Set(ByVal value As Boolean)
            _isVisible = value
        End Set
    End Property
    ''' <summary>
    ''' Wraps the control's BorderStyle. BaseControl_Paint sets it back to None on every paint and
    ''' draws its own border instead.
    ''' </summary>
    <Category("Custom"), Description("Border Style of the entire memo control."), DefaultValue(1), Browsable(True)> _
    Public Property Border() As BorderStyle
        Get
            Return Me.BorderStyle
        End Get
        Set(ByVal value As BorderStyle)
            Me.BorderStyle = value
        End Set
    End Property

    ''' <summary>
    ''' Invalidate makes BaseControl_Paint resize the control and show or hide txtDigital for the
    ''' new style.
    ''' </summary>
    Public Property ClockStyle As Styles
        Get
            Return _clockStyle
        End Get
        Set(value As Styles)
            _clockStyle = value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Besides choosing the RefreshUI branch, LoadPreferences derives Fieldname from this value
    ''' after the wizard closes.
    ''' </summary>
    Public Property ClockDisplayType As DisplayType
        Get
            Return _clockDisplayType
        End Get
        Set(value As DisplayType)
            _clockDisplayType = value
        End Set
    End Property

#End Region


    Private Property HostFramework As Act.Framework.ActFramework
    Private Property HostApplication As Act.UI.ActApplication
    Private HostApplicationType As Gallanex.Common.Utilities.GallanexEnumorators.HostApplicationType
    Private ApplicationMode As Gallanex.Common.Utilities.GallanexEnumorators.ApplicationMode
    Private PreferencesImpact As Preferences_Impact
    Private PreferencesComponent As Preferences_Component
    Private UniquePreferenceFolder As String

#Region "MyDatabinding Properties"

    ''' <summary>
    ''' Set from the host table name by the parameterized constructor. Field lookups in this class
    ''' go through TableType and TableTypeActive instead.
    ''' </summary>
    Private _Tablename As ACTData.ACTTableName
    Public Property Tablename() As ACTData.ACTTableName
        Get
            Return _Tablename
        End Get
        Set(ByVal value As ACTData.ACTTableName)
            _Tablename = value
        End Set
    End Property

    ''' <summary>
    ''' An empty name means no field has been chosen. In the designer, BaseControl_Paint opens the
    ''' wizard for as long as it stays empty.
    ''' </summary>
    Private _Fieldname As String = ""
    Public Property Fieldname() As String
        Get
            Return _Fieldname
        End Get
        Set(ByVal value As String)
            _Fieldname = value

            ' Only a non-empty name set in the designer refreshes the design label.
            If value <> "" Then
                If Me.DesignMode = True Then
                    RefreshDesignUI()
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Creates the white, top-docked name label on the first call and reuses it afterwards, so
    ''' later calls only change its text. Exceptions are swallowed.
    ''' </summary>
    Private Sub RefreshDesignUI()
        Try
            If lblActField Is Nothing Then
                lblActField = New Label()
                lblActField.BackColor = Color.White
                lblActField.Font = New Font("Tahoma", 10.75, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point, CType(0, Byte))
                Me.Controls.Add(lblActField)
                lblActField.Dock = DockStyle.Top

            End If

            lblActField.Text = Fieldname

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Calls Me.New() first. That runs InitializeComponent, host discovery, the contact field
    ''' lookups and the start-up sweep before the host objects passed in here replace the ones found
    ''' there.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal ApplicationMode As Gallanex.Common.Utilities.GallanexEnumorators.ApplicationMode, ByVal HostTableName As ACTData.ACTTableName, ByVal HostFieldname As String)
        Me.New()
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.ApplicationMode = ApplicationMode
        PreferencesImpact = PreferencesImpact
        UniquePreferenceFolder = UniquePreferenceFolder
        Tablename = HostTableName
        Fieldname = HostFieldname
        HostApplicationType = HostApplicationType

        ' UserPaint with AllPaintingInWmPaint and OptimizedDoubleBuffer makes the control paint
        ' itself double-buffered. SupportsTransparentBackColor permits the Transparent back color
        ' set next. The hand timers are then replaced by fresh instances with the same intervals.
        Me.SetStyle(ControlStyles.UserPaint Or ControlStyles.ResizeRedraw Or ControlStyles.SupportsTransparentBackColor Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer, True)
        Me.Size = New Size(130, 130)
        MyBase.BackColor = Color.Transparent
        MyBase.Text = ""
        _style = Styles.Analog
        _imgS = My.Resources.clock_modern_s
        _imgM = My.Resources.clock_modern_m
        _imgH = My.Resources.clock_modern_h
        _tmrTime = New Timer
        _tmrTime.Interval = 1000
        _tmrTick = New Timer
        _tmrTick.Interval = 50
        _tmrFade = New Timer
        _tmrFade.Interval = 100
        _angleH = 0
        _angleM = 0
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Finds the running Act application, looks up the contact's Longitude, Latitude and
    ''' UniversalTimeCoordinate fields, styles the control and, outside the designer, starts the
    ''' start-up sweep. The whole body sits in one Try with an empty Catch, so a failing step
    ''' silently skips everything after it.
    ''' </summary>
    Public Sub New()
        InitializeComponent()

        ' Once the steps below run, the width is overridden by the 130x130 size, and at paint time
        ' the border style is replaced by None.
        Me.Width = 300
        Me.BorderStyle = BorderStyle.FixedSingle

        Try
            ' With no application instance, as in the designer, the host fields stay Nothing and
            ' the lookups below receive Nothing.
            If Act.UI.ActApplication.Instance IsNot Nothing Then
                HostApplication = Act.UI.ActApplication.Instance
                HostFramework = Act.UI.ActApplication.Instance.ActFramework
            End If

            longField = Contacts.GetContactFieldDescriptorByANY("Longitude", HostFramework)
            latiField = Contacts.GetContactFieldDescriptorByANY("Latitude", HostFramework)
            utcField = Contacts.GetContactFieldDescriptorByANY("UniversalTimeCoordinate", HostFramework)

            Me.SetStyle(ControlStyles.UserPaint Or ControlStyles.ResizeRedraw Or ControlStyles.SupportsTransparentBackColor Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer, True)
            Me.Size = New Size(130, 130)
            MyBase.BackColor = Color.Transparent
            MyBase.Text = ""
            _style = Styles.Analog
            _imgS = My.Resources.clock_modern_s
            _imgM = My.Resources.clock_modern_m
            _imgH = My.Resources.clock_modern_h
            _tmrTime = New Timer
            _tmrTime.Interval = 1000
            _tmrTick = New Timer
            _tmrTick.Interval = 50
            _tmrFade = New Timer
            _tmrFade.Interval = 100
            _angleH = 0
            _angleM = 0
            Me.Refresh()

            ' Timer1 drives RefreshUI, and through it GetLocalTime, once a second, but only when
            ' both coordinate fields were found.
            If longField IsNot Nothing And latiField IsNot Nothing Then
                Timer1.Interval = 1000
                Timer1.Start()

                If Not Me.DesignMode Then
                    ' GetLocalTime fills localtime, from which the sweep targets below are
                    ' computed. If no contact is current, localtime keeps its initial value, Now.
                    GetLocalTime()

                    ' Compares the hour hand's target angle with the minute hand's; both use the
                    ' same formulas as _tmrTime_Tick.
                    If (((localtime.Hour + _span.Hours) Mod 12) * 30) > ((localtime.Minute + _span.Minutes) * 6) Then
                        _loadMod = 1
                    Else
                        _loadMod = 3
                    End If

                    ' Worked example at 3:30:20 with no span. _loadTimeframe = 30 x 6 + 20 \ 10 =
                    ' 182. The hour target is 3 x 30 + 180 \ 12 = 105. 182 / 6 is about 30.33, so
                    ' _loadHAngle is about 3.46 degrees per tick.
                    _loadTimeframe = ((localtime.Minute + _span.Minutes) * 6) + (localtime.Second \ 10)
                    _loadHAngle = ((((localtime.Hour + _span.Hours) Mod 12) * 30) + ((localtime.Minute + _span.Minutes) * 6 \ 12)) / (_loadTimeframe / 6)
                    ' The minute hand moves 6 degrees per 50 ms tick, so the hour step above makes
                    ' both hands reach their targets together.
                    _loadMAngle = 6

                    ' A fresh _tmrLoad replaces the field-initialized one. The hands start at 0,
                    ' and _tmrLoad_Tick walks them forward until the minute hand reaches its
                    ' target, then starts _tmrTime.
                    _tmrLoad = New Timer
                    _tmrLoad.Interval = 50
                    _angleH = 0
                    _angleM = 0
                    _angleS = 0
                    Me.Refresh()
                    _tmrLoad.Start()
                End If
            End If

        Catch ex As Exception

        End Try
    End Sub

    Private _runDesignerWizard As Boolean = True
    <Browsable(False)>
    Public Property RunDesignerWizard As Boolean
        Get
            Return (_runDesignerWizard)
        End Get
        Set(value As Boolean)
            _runDesignerWizard = value
        End Set
    End Property

    ''' <summary>
    ''' Design-time entry point. It holds RunDesignerWizard true while LoadPreferences shows the
    ''' wizard, then clears it. At run time it does nothing.
    ''' </summary>
    Public Sub RunWizard()
        Try
            If Me.DesignMode = True Then
                RunDesignerWizard = True
                LoadPreferences()
                RunDesignerWizard = False
            End If
        Catch ex As Exception
            Utilities.LogError.Write(ex, "RunWizard:LoadPreferences")
        End Try

    End Sub

    Private _entityDescriptor As CustomEntityDescriptor
    <Browsable(False)>
    Public Property EntityDescriptor As CustomEntityDescriptor
        Get
            Return _entityDescriptor
        End Get
        Set(value As CustomEntityDescriptor)
            _entityDescriptor = value
        End Set
    End Property

    ''' <summary>
    ''' Created on first read from HostFramework and EntityName, then cached. Assigning a manager
    ''' triggers RefreshUI, so the displayed value follows the new manager.
    ''' </summary>
    Private _entityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    <Browsable(False)>
    Public Property EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            If _entityManager Is Nothing Then
                _entityManager = CustomSubEntity.GetEntityManager(HostFramework, EntityName)
            End If

            Return _entityManager
        End Get
        Set(value As CustomSubEntityManager(Of CustomSubEntityGallanex))
            _entityManager = value
            RefreshUI()
        End Set
    End Property

    ''' <summary>
    ''' Returns the cached descriptor without triggering the lookup in DBFieldDescriptor, so it is
    ''' Nothing until something has read that property. FieldDescriptor below does trigger the
    ''' lookup.
    ''' </summary>
    Public ReadOnly Property getDBFieldDescriptor As Act.Framework.ComponentModel.DBFieldDescriptor
        Get
            Return _DBFieldDescriptor
        End Get
    End Property
    Public ReadOnly Property FieldDescriptor As Act.Framework.ComponentModel.DBFieldDescriptor
        Get
            Return DBFieldDescriptor
        End Get
    End Property
    Private _DBFieldDescriptor As Act.Framework.ComponentModel.DBFieldDescriptor = Nothing
    <Browsable(False)>
    <Category("ACT!")>
    Private Property DBFieldDescriptor As Act.Framework.ComponentModel.DBFieldDescriptor
        Get
            ' Resolves the descriptor lazily through TableTypeActive and caches it. The lookup
            ' runs only while the cache is empty, Fieldname is non-empty and TableType is not
            ' NONE. Note, history, attachment, product and association tables leave it Nothing, so
            ' those retry on every read. A successful lookup also copies the field's read-only
            ' flag and calls SetFieldAttributes.
            If _DBFieldDescriptor Is Nothing And Fieldname <> String.Empty And Not (TableType = ACTData.ACTTableName.NONE) Then
                Select Case TableTypeActive
                    Case ACTData.ACTTableName.LST_CONTACT
                        _DBFieldDescriptor = Contacts.GetContactFieldDescriptorByANY(Fieldname, HostFramework)

                    Case ACTData.ACTTableName.LST_COMPANY
                        _DBFieldDescriptor = Companies.GetCompanyFieldDescriptorByANY(Fieldname, HostFramework)

                    Case ACTData.ACTTableName.LST_GROUP
                        _DBFieldDescriptor = Groups.GetGroupFieldDescriptorByANY(Fieldname, HostFramework)
                    Case ACTData.ACTTableName.LST_OPPORTUNITY
                        _DBFieldDescriptor = Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, Fieldname)

                    Case ACTData.ACTTableName.TBL_CONTACT
                        _DBFieldDescriptor = Contacts.GetContactFieldDescriptorByANY(Fieldname, HostFramework)
                    Case ACTData.ACTTableName.TBL_COMPANY
                        _DBFieldDescriptor = Companies.GetCompanyFieldDescriptorByANY(Fieldname, HostFramework)
                    Case ACTData.ACTTableName.TBL_GROUP
                        _DBFieldDescriptor = Groups.GetGroupFieldDescriptorByANY(Fieldname, HostFramework)
                    Case ACTData.ACTTableName.TBL_OPPORTUNITY
                        _DBFieldDescriptor = Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, Fieldname)
                    Case ACTData.ACTTableName.TBL_CUSTOM
                        _DBFieldDescriptor = CustomSubEntity.GetDBFieldDescriptorByANYString(Fieldname, EntityManager)
                    Case ACTData.ACTTableName.TBL_ACTIVITY
                        _DBFieldDescriptor = Activities.GetActivityMutableFieldDescriptor(Fieldname, HostFramework)
                    Case ACTData.ACTTableName.TBL_NOTE
                    Case ACTData.ACTTableName.TBL_HISTORY
                    Case ACTData.ACTTableName.TBL_ATTACHMENT
                    Case ACTData.ACTTableName.TBL_PRODUCTS
                    Case ACTData.ACTTableName.TBL_ASSOCIATIONS

                End Select

                If _DBFieldDescriptor IsNot Nothing Then
                    isReadOnly = _DBFieldDescriptor.IsReadOnly
                    SetFieldAttributes()
                End If
            End If
            Return (_DBFieldDescriptor)

        End Get
        Set(ByVal value As Act.Framework.ComponentModel.DBFieldDescriptor)
            _DBFieldDescriptor = value
        End Set
    End Property

    Private _actCustomFieldDescriptor As CustomEntityFieldDescriptor = Nothing
    <Browsable(False)>
    <Category("ACT!")>
    Private Property actCustomFieldDescriptor As CustomEntityFieldDescriptor
        Get

            Return _actCustomFieldDescriptor
        End Get
        Set(ByVal value As CustomEntityFieldDescriptor)
            _actCustomFieldDescriptor = value
        End Set
    End Property

    ''' <summary>
    ''' Kept as fields so that every AddHandler and RemoveHandler pair passes the same delegate.
    ''' </summary>
    Private RefreshContacEventHandler As Act.Framework.MutableEntities.MutableEntity.UpdatedEventHandler = AddressOf RefreshUI
    Private RefreshListDetailsEventHandler As EventHandler = AddressOf RefreshUI
    Private VisibleEventHandler As EventHandler = AddressOf UpdateUI
    ''' <summary>
    ''' Remembers which contact Addhandlers subscribed to, so RemoveHandlers detaches from that same
    ''' object even after the current contact has changed.
    ''' </summary>
    Private _updatedContact As Act.Framework.Contacts.Contact

    Private _activity As Act.Framework.Activities.Activity

    Private _activityTemplate As Act.Framework.Activities.ActivityTemplate

    ''' <summary>
    ''' Counts of linked records from the last GetValueParent aggregation. Each is reset to 0 when
    ''' its list comes back Nothing.
    ''' </summary>
    Private EntityCountContact As Integer = 0
    Private EntityCountCompany As Integer = 0
    Private EntityCountGroups As Integer = 0
    Private EntityCountOpportunity As Integer = 0

    ''' <summary>
    ''' Looks up DBFieldDescriptor.DisplayName in the host's field list for the active table's
    ''' record type; the list and table variants of one entity use the same record type value.
    ''' Custom tables go through CustomSubEntity with EntityDescriptor. A missing field, a table
    ''' with no branch, or any exception gives Nothing.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property DBAttributeCollection As Act.Framework.Database.FieldDescriptor.FieldDescriptorAttributeCollection
        Get



            ' Reading DBFieldDescriptor here may run its lazy lookup first, which also sets
            ' isReadOnly.
            If DBFieldDescriptor Is Nothing Then Return Nothing

            Dim dFieldAttributeCollection As Act.Framework.Database.FieldDescriptor.FieldDescriptorAttributeCollection = Nothing
            Try
                Select Case TableTypeActive
                    Case ACTData.ACTTableName.LST_CONTACT
                        If HostFramework.Fields.GetFields(CType(0, Act.Framework.RecordType))(DBFieldDescriptor.DisplayName) Is Nothing Then
                        Else
                            dFieldAttributeCollection = HostFramework.Fields.GetFields(CType(0, Act.Framework.RecordType))(DBFieldDescriptor.DisplayName).Attributes
                        End If

                    Case ACTData.ACTTableName.LST_COMPANY
                        If HostFramework.Fields.GetFields(CType(1, Act.Framework.RecordType))(DBFieldDescriptor.DisplayName) Is Nothing Then
                        Else
                            dFieldAttributeCollection = HostFramework.Fields.GetFields(CType(1, Act.Framework.RecordType))(DBFieldDescriptor.DisplayName).Attributes

                        End If

                    Case ACTData.ACTTableName.LST_GROUP
                        If HostFramework.Fields.GetFields(CType(2, Act.Framework.RecordType))(DBFieldDescriptor.DisplayName) Is Nothing Then
                        Else
                            dFieldAttributeCollection = HostFramework.Fields.GetFields(CType(2, Act.Framework.RecordType))(DBFieldDescriptor.DisplayName).Attributes

                        End If

                    Case ACTData.ACTTableName.LST_OPPORTUNITY
                        If HostFramework.Fields.GetFields(CType(3, Act.Framework.RecordType))(DBFieldDescriptor.DisplayName) Is Nothing Then
                        Else
                            dFieldAttributeCollection = HostFramework.Fields.GetFields(CType(3, Act.Framework.RecordType))(DBFieldDescriptor.DisplayName).Attributes

                        End If

                    Case ACTData.ACTTableName.TBL_CONTACT
                        If HostFramework.Fields.GetFields(CType(0, Act.Framework.RecordType))(DBFieldDescriptor.DisplayName) Is Nothing Then
                        Else
                            dFieldAttributeCollection = HostFramework.Fields.GetFields(CType(0, Act.Framework.RecordType))(DBFieldDescriptor.DisplayName).Attributes
                        End If
                    Case ACTData.ACTTableName.TBL_COMPANY
                        If HostFramework.Fields.GetFields(CType(1, Act.Framework.RecordType))(DBFieldDescriptor.DisplayName) Is Nothing Then
                        Else
                            dFieldAttributeCollection = HostFramework.Fields.GetFields(CType(1, Act.Framework.RecordType))(DBFieldDescriptor.DisplayName).Attributes

                        End If

                    Case ACTData.ACTTableName.TBL_GROUP
                        If HostFramework.Fields.GetFields(CType(2, Act.Framework.RecordType))(DBFieldDescriptor.DisplayName) Is Nothing Then
                        Else
                            dFieldAttributeCollection = HostFramework.Fields.GetFields(CType(2, Act.Framework.RecordType))(DBFieldDescriptor.DisplayName).Attributes

                        End If
                    Case ACTData.ACTTableName.TBL_OPPORTUNITY
                        If HostFramework.Fields.GetFields(CType(3, Act.Framework.RecordType))(DBFieldDescriptor.DisplayName) Is Nothing Then
                        Else
                            dFieldAttributeCollection = HostFramework.Fields.GetFields(CType(3, Act.Framework.RecordType))(DBFieldDescriptor.DisplayName).Attributes

                        End If
                    Case ACTData.ACTTableName.TBL_CUSTOM
                        If CustomSubEntity.GetFieldDescriptorFromCustomFieldDescriptor(HostFramework, EntityDescriptor, DBFieldDescriptor) Is Nothing Then
                        Else
                            dFieldAttributeCollection = CustomSubEntity.GetFieldDescriptorFromCustomFieldDescriptor(HostFramework, EntityDescriptor, DBFieldDescriptor).Attributes

                        End If
                    Case ACTData.ACTTableName.TBL_ACTIVITY

                    Case ACTData.ACTTableName.TBL_NOTE

                    Case ACTData.ACTTableName.TBL_HISTORY

                    Case ACTData.ACTTableName.TBL_ATTACHMENT

                    Case ACTData.ACTTableName.TBL_PRODUCTS

                    Case ACTData.ACTTableName.TBL_ASSOCIATIONS


                End Select
            Catch ex As Exception

            End Try

            Return dFieldAttributeCollection
        End Get
    End Property

#End Region

#Region "IADBAdv refactoring"
    ''' <summary>
    ''' Defaults to contact tables, so a control with no table set resolves fields against contacts.
    ''' </summary>
    Private _tableType As ACTData.ACTTableName = ACTData.ACTTableName.TBL_CONTACT

    <Category("Act Data")>
    Public Property TableType As ACTData.ACTTableName
        Get
            Return _tableType
        End Get
        Set(value As ACTData.ACTTableName)
            _tableType = value
        End Set
    End Property

    ''' <summary>
    ''' NONE means no parent, so TableTypeActive falls back to TableType.
    ''' </summary>
    Private _tableTypeParent As ACTData.ACTTableName = ACTData.ACTTableName.NONE

    <Category("Act Data")>
    Public Property TableTypeParent As ACTData.ACTTableName
        Get
            Return _tableTypeParent
        End Get
        Set(value As ACTData.ACTTableName)
            _tableTypeParent = value
        End Set
    End Property

    Private _tableTypeActive As ACTData.ACTTableName = ACTData.ACTTableName.TBL_CONTACT
    <Category("Act Data")>
    Public ReadOnly Property TableTypeActive As ACTData.ACTTableName
        Get
            ' Returns TableTypeParent when it is one of the eight contact, company, group or
            ' opportunity table or list kinds, and otherwise TableType. For example, TableType
            ' TBL_CUSTOM with parent TBL_CONTACT gives TBL_CONTACT, while parent NONE or
            ' TBL_ACTIVITY gives TBL_CUSTOM. _tableTypeActive is not consulted.
            Dim kactTable As ACTData.ACTTableName = TableType
            Select Case TableTypeParent
                Case ACTData.ACTTableName.TBL_CONTACT
                    kactTable = ACTData.ACTTableName.TBL_CONTACT
                Case ACTData.ACTTableName.TBL_COMPANY
                    kactTable = ACTData.ACTTableName.TBL_COMPANY
                Case ACTData.ACTTableName.TBL_GROUP
                    kactTable = ACTData.ACTTableName.TBL_GROUP
                Case ACTData.ACTTableName.TBL_OPPORTUNITY
                    kactTable = ACTData.ACTTableName.TBL_OPPORTUNITY
                Case ACTData.ACTTableName.LST_CONTACT
                    kactTable = ACTData.ACTTableName.LST_CONTACT
                Case ACTData.ACTTableName.LST_COMPANY
                    kactTable = ACTData.ACTTableName.LST_COMPANY
                Case ACTData.ACTTableName.LST_GROUP
                    kactTable = ACTData.ACTTableName.LST_GROUP
                Case ACTData.ACTTableName.LST_OPPORTUNITY
                    kactTable = ACTData.ACTTableName.LST_OPPORTUNITY
                Case ACTData.ACTTableName.TBL_ACTIVITY

            End Select

            Return kactTable
        End Get
    End Property
    Public ReadOnly Property ACTTable As String
        Get
            ' Gives an entity name only for a TBL_ parent; LST_ parents, NONE and every other
            ' value give an empty string.
            Dim slist As String = ""
            Select Case TableTypeParent
                Case ACTData.ACTTableName.TBL_CONTACT
                    slist = "Contact"
                Case ACTData.ACTTableName.TBL_COMPANY
                    slist = "Company"
                Case ACTData.ACTTableName.TBL_GROUP
                    slist = "Group"
                Case ACTData.ACTTableName.TBL_OPPORTUNITY
                    slist = "Opportunity"
                Case Else
                    slist = ""
            End Select

            Return slist
        End Get
    End Property
    Public ReadOnly Property DBFieldDataType As String
        Get
            Return ActFieldDataType.ToString
        End Get
    End Property

    Public defaultFieldDataType As Act.Framework.Database.FieldDataType = CType(1, Act.Framework.Database.FieldDataType)

    ''' <summary>
    ''' Placeholder Fieldname that LoadPreferences stores when the wizard is cancelled with no field
    ''' chosen. Because it is non-empty, BaseControl_Paint does not reopen the wizard afterwards.
    ''' </summary>
    Private unSelectedFieldName As String = "__"

    Private _actFieldDataType As Act.Framework.Database.FieldDataType = CType(1, Act.Framework.Database.FieldDataType)

    <Browsable(False)>
    Private Property ActFieldDataType As Act.Framework.Database.FieldDataType
        Get
            Return (_actFieldDataType)
        End Get
        Set(ByVal value As Act.Framework.Database.FieldDataType)
            _actFieldDataType = value
        End Set
    End Property

    ''' <summary>
    ''' Used with HostFramework to create EntityManager. Set it before EntityManager is first read,
    ''' because the manager is cached after that.
    ''' </summary>
    Private _entityName As String = String.Empty

    Public Property EntityName() As String
        Get
            Return _entityName
        End Get
        Set(ByVal value As String)
            _entityName = value
        End Set
    End Property

    Private _entityBindingSource As BindingSource
    <Browsable(False)>
    Public Property EntityBindingSource() As BindingSource
        Get
            Return _entityBindingSource

        End Get
        Set(ByVal value As BindingSource)
            ' The new source is stored before RefreshUI runs, so the Addhandlers call inside
            ' RefreshUI subscribes to this source's CurrentItemChanged.
            _entityBindingSource = value
            RefreshUI()
        End Set
    End Property
    Private _EntityIDFieldDescriptor As CustomEntityFieldDescriptor = Nothing
    Private Property EntityIDFieldDescriptor As CustomEntityFieldDescriptor
        Get
            ' Looks up the ParentEntityID alias once an EntityManager exists, then caches it. With
            ' no manager it returns whatever is cached, normally Nothing.
            If Not EntityManager Is Nothing Then
                If _EntityIDFieldDescriptor Is Nothing Then
                    _EntityIDFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", EntityManager)
                End If
            End If
            Return (_EntityIDFieldDescriptor)
        End Get
        Set(ByVal value As CustomEntityFieldDescriptor)
            _EntityIDFieldDescriptor = value
        End Set
    End Property

    Private _EntityNameFieldDescriptor As CustomEntityFieldDescriptor = Nothing

    <Browsable(False)>
    Private Property EntityNameFieldDescriptor As CustomEntityFieldDescriptor
        Get

            ' Same lazy pattern for the ParentEntityName alias. GetValueParent reads both
            ' descriptors from the current custom item.
            If Not EntityManager Is Nothing Then
                If _EntityNameFieldDescriptor Is Nothing Then
                    _EntityNameFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", EntityManager)

                End If
            End If

            Return _EntityNameFieldDescriptor
        End Get
        Set(ByVal value As CustomEntityFieldDescriptor)
            _EntityNameFieldDescriptor = value
        End Set
    End Property

    Private _ACTField As String = String.Empty

    Public Property Activity As Act.Framework.Activities.Activity
        Get
            Return _activity
        End Get
        Set(value As Act.Framework.Activities.Activity)
            _activity = value
        End Set
    End Property
    Public Property ActivityTemplate As Act.Framework.Activities.ActivityTemplate
        Get

            Return _activityTemplate
        End Get
        Set(value As Act.Framework.Activities.ActivityTemplate)
            _activityTemplate = value
        End Set
    End Property

    <Browsable(False)>
    Public ReadOnly Property EntityDisplayName As String
        Get
            If Not EntityDescriptor Is Nothing Then
                Return EntityDescriptor.DisplayName
            Else
                Return String.Empty
            End If
        End Get
    End Property

    'Design Time Properties
    Dim _layoutFieldText As String = ""
    Public Property LayoutFieldText As String
        Get
            Return (_layoutFieldText)
        End Get
        Set(ByVal value As String)
            _layoutFieldText = value
            Me.Invalidate()
        End Set
    End Property
    Dim _layoutLabelText As String = ""
    Public Property LayoutLabelText As String
        Get
            Return (_layoutLabelText)
        End Get
        Set(ByVal value As String)
            _layoutLabelText = value
            Me.Invalidate()
        End Set
    End Property

    Private _impactBorderStyle As BorderStyle = BorderStyle.Fixed3D

    Private _backGroundColor As Color = Color.White
    <Category("Color")>
    Public Property BackGroundColor() As Drawing.Color
        Get
            ' Read-only bound fields paint WhiteSmoke whatever color was set. Reading
            ' DBFieldDescriptor first may run its lookup, and that lookup is what sets isReadOnly.
            If DBFieldDescriptor IsNot Nothing Then
                If isReadOnly Then
                    Return (Color.WhiteSmoke)
                End If
            End If
            Return (_backGroundColor)
        End Get
        Set(ByVal value As Drawing.Color)
            _backGroundColor = value
            Me.BackColor = value
            ' Transparent is not passed on: the control and txtDigital get White instead.
            ' _backGroundColor keeps Transparent, so BaseControl_Paint's fill then draws nothing.
            If value = Color.Transparent Then
                If lblActField IsNot Nothing Then txtDigital.BackColor = Color.White
                Me.BackColor = Color.White
                txtDigital.BackColor = Color.White
            Else
                If lblActField IsNot Nothing Then txtDigital.BackColor = value
                txtDigital.BackColor = value
                Me.BackColor = value
            End If


            Me.Invalidate()
        End Set
    End Property
    Private _fontFocusColor As Color = Color.Black
    <Category("Color")>
    Public Property FontColor() As Drawing.Color
        Get
            ' The designer always sees _fontUnFocus. At run time the stored color comes back even
            ' if it is Transparent, since only ForeColor gets the Black substitute in the setter.
            If Me.DesignMode = True Then
                Return (_fontUnFocus)
            Else
                Return (_fontFocusColor)
            End If

        End Get
        Set(ByVal value As Drawing.Color)
            _fontFocusColor = value
            If value = Color.Transparent Then value = Color.Black
            Me.ForeColor = value
            Me.Invalidate()
        End Set
    End Property
    ''' <summary>
    ''' Default border color (141, 179, 226). A disabled control reports LightGray from the getter
    ''' regardless of what is stored.
    ''' </summary>
    Private _borderColor As Color = Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(179, Byte), Integer), CType(CType(226, Byte), Integer))

    <Category("Color")>
    Public Property BorderColor() As Drawing.Color
        Get
            If Me.Enabled = False Then
                Return (Color.LightGray)
            Else
                Return (_borderColor)
            End If


        End Get
        Set(ByVal value As Drawing.Color)
            _borderColor = value
            Me.Invalidate()
        End Set
    End Property
    ''' <summary>
    ''' Pen width for every border style except Indicator, which draws none.
    ''' </summary>
    Private _borderSize As Integer = 1
    <Category("Appearance")>
    Public Property BorderSize() As Integer
        Get
            Return (_borderSize)
        End Get
        Set(ByVal value As Integer)
            _borderSize = value
            Me.Invalidate()
        End Set
    End Property
    ''' <summary>
    ''' GetPath doubles this value, so the default 4 gives 8-pixel corner arcs.
    ''' </summary>
    Private _cornerDiameter As Integer = 4
    <Category("Appearance")>
    Public Property CornerDiameter() As Integer
        Get
            Return (_cornerDiameter)
        End Get
        Set(ByVal value As Integer)
            _cornerDiameter = value
            Me.Invalidate()
        End Set
    End Property
    Private _labelWidth As Integer = 90
    <Category("Appearance")>
    Public Property LabelWidth() As Integer
        Get
            Return (_labelWidth)
        End Get
        Set(ByVal value As Integer)
            _labelWidth = value
            Me.Invalidate()
        End Set
    End Property
    Private _multiColumns As Boolean = False

    ''' <summary>
    ''' Passed to the wizard, and used by CheckedListBoxControl1_DrawItem as the back color of
    ''' checked items.
    ''' </summary>
    Private _selectedColor As Color = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
    <Category("Appearance")>
    Public Property SelectedColor() As Drawing.Color
        Get
            Return (_selectedColor)
        End Get
        Set(ByVal value As Drawing.Color)
            _selectedColor = value
        End Set
    End Property

    ''' <summary>
    ''' Set by the DBFieldDescriptor lookup from the field's own flag; BackGroundColor turns
    ''' WhiteSmoke while it is true.
    ''' </summary>
    Private _isReadOnly As Boolean = False
    <Browsable(False)>
    <Category("ACT!")>
    Public Property isReadOnly() As Boolean
        Get
            Return (_isReadOnly)
        End Get
        Set(ByVal value As Boolean)
            _isReadOnly = value
        End Set
    End Property

    ''' <summary>
    ''' Stored in a BorderStyle field and converted in both directions by underlying integer value.
    ''' The default Fixed3D therefore reads back as whichever ImpactBorderStyle member shares that
    ''' value.
    ''' </summary>
    <Category("Appearance")>
    Public Property ImpactBorderStyle() As ImpactBorderStyle
        Get
            Return CType(_impactBorderStyle, Global.Gallanex.Common.Classes.CustomControls.ImpactBorderStyle)
        End Get
        Set(ByVal value As ImpactBorderStyle)
            _impactBorderStyle = CType(value, BorderStyle)
            Me.Invalidate()
        End Set
    End Property


#End Region

#Region "Preferences"
    ''' <summary>
    ''' Shows wzdSelectClockValues seeded with the current table, entity, field, display type,
    ''' style, color and seconds flag. OK copies the choices back. Cancel with no field set stores
    ''' the placeholder and a light-gray back color. Returns True whenever no exception occurs,
    ''' bound or not, and False after logging one.
    ''' </summary>
    Friend Function LoadPreferences() As Boolean

        Try
            If isBound Then
                Dim dlgPath As New wzdSelectClockValues(HostFramework, TableTypeActive, EntityName, Fieldname, ClockDisplayType, ClockStyle, SelectedColor, ShowSeconds)

                If dlgPath.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                    SelectedColor = dlgPath.GetSelectedColor
                    ClockStyle = dlgPath.GetClockStyle
                    ClockDisplayType = dlgPath.GetClockDisplayType
                    ShowSeconds = dlgPath.GetShowSeconds
                    ' Text takes Fieldname before the lines below replace it, so it holds the
                    ' previous field name.
                    Me.Text = Fieldname
                    ' ContactLocal and World store fixed bracketed labels as the field name. Only
                    ' the Field display type keeps the name picked in the wizard.
                    If ClockDisplayType = DisplayType.ContactLocal Then
                        Fieldname = "[Local Time]"
                    ElseIf ClockDisplayType = DisplayType.World Then
                        Fieldname = "[Paris]"
                    Else
                        Fieldname = dlgPath.GetFieldName
                    End If
                Else

                    If Fieldname = String.Empty Then
                        Fieldname = unSelectedFieldName
                        Me.BackColor = Color.LightGray
                    End If
                End If

                ' Runs after both outcomes so the design label shows the final Fieldname.
                RefreshDesignUI()
                RunDesignerWizard = False
                Return True
            Else
                Return True
            End If

        Catch ex As Exception
            Utilities.LogError.Write(ex, "CompanyTextBox:LoadPreferences")

        End Try

        Return False
    End Function

    ''' <summary>
    ''' Called by the DBFieldDescriptor getter after a successful lookup. It returns at once in the
    ''' designer and otherwise branches on the numeric FieldDataType of ActFieldDataType.
    ''' </summary>
    Private Sub SetFieldAttributes()
        Try
            If DesignMode = True Then Exit Sub

            Select Case ActFieldDataType

                Case CType(13, Act.Framework.Database.FieldDataType)

                Case CType(15, Act.Framework.Database.FieldDataType)

                Case CType(1, Act.Framework.Database.FieldDataType), CType(2, Act.Framework.Database.FieldDataType), CType(3, Act.Framework.Database.FieldDataType), CType(4, Act.Framework.Database.FieldDataType), CType(17, Act.Framework.Database.FieldDataType)

                Case CType(8, Act.Framework.Database.FieldDataType)

                Case CType(10, Act.Framework.Database.FieldDataType)

                Case CType(12, Act.Framework.Database.FieldDataType)

                Case CType(9, Act.Framework.Database.FieldDataType)

                Case CType(16, Act.Framework.Database.FieldDataType)

                Case CType(5, Act.Framework.Database.FieldDataType)

                Case CType(7, Act.Framework.Database.FieldDataType)

                Case CType(14, Act.Framework.Database.FieldDataType)

                Case CType(11, Act.Framework.Database.FieldDataType)

                Case CType(102, Act.Framework.Database.FieldDataType)

                Case CType(6, Act.Framework.Database.FieldDataType)

            End Select

        Catch ex As Exception
            Utilities.LogError.Write(ex, "BaseControl:SetFieldAttributes")
        End Try

    End Sub


#End Region

#Region "Events"

    ''' <summary>
    ''' Ties subscriptions to visibility. A visible run-time control subscribes and refreshes; a
    ''' hidden one, or any design-time instance, unsubscribes.
    ''' </summary>
    Private Sub UpdateUI()
        If Me.DesignMode Then
            RemoveHandlers()

        Else

            If Me.Visible = True Then
                Addhandlers()
                RefreshUI()
            Else
                RemoveHandlers()
            End If

        End If


    End Sub
    ''' <summary>
    ''' Contact field descriptors found by the parameterless constructor. GetLocalTime reads the
    ''' coordinates through them.
    ''' </summary>
    Private longField As Act.Framework.Contacts.ContactFieldDescriptor = Nothing
    Private latiField As Act.Framework.Contacts.ContactFieldDescriptor = Nothing
    Private utcField As Act.Framework.Contacts.ContactFieldDescriptor = Nothing
    ''' <summary>
    ''' Decimal fields initialized with Nothing hold 0.
    ''' </summary>
    Dim longitude As Decimal = Nothing
    Dim latitude As Decimal = Nothing
    ''' <summary>
    ''' Shared time source for all hand angles. It starts at Now. GetLocalTime overwrites it with
    ''' the contact's time, or with Nothing (DateTime's year-1 default) when both coordinates are 0,
    ''' and the Draw hand methods skip drawing for year 1.
    ''' </summary>
    Dim localtime As DateTime = Now
    ''' <summary>
    ''' Converts the current contact's coordinates to an IANA zone name with GeoTimeZone, maps that
    ''' name to a Windows time zone ID, and converts the current UTC time into that zone. Returns
    ''' Nothing when no contact is current or anything throws; in those paths localtime is left as
    ''' it was.
    ''' </summary>
    Private Function GetLocalTime() As DateTime
        Try

            If HostApplication.ApplicationState.CurrentContact IsNot Nothing Then


                ' GetValue results are converted implicitly to Decimal on assignment.
                longitude = longField.GetValue(HostApplication.ApplicationState.CurrentContact)
                latitude = latiField.GetValue(HostApplication.ApplicationState.CurrentContact)

                ' For Decimal, Nothing compares as 0, so this branch runs only when both
                ' coordinates are 0.
                If longitude = Nothing And latitude = Nothing Then

                    localtime = Nothing

                    Return (Nothing)

                Else
                    ' Result is the IANA name found for the point. An unmapped name turns into an
                    ' empty ID below, which FindSystemTimeZoneById rejects by throwing into the
                    ' Catch.
                    Dim timeZoneId As String = TimeZoneLookup.GetTimeZone(System.Convert.ToDouble(latitude), System.Convert.ToDouble(longitude)).Result

                    ' Converting UtcNow into the zone gives the contact's wall-clock time, with
                    ' the zone's daylight-saving rules applied by TimeZoneInfo.
                    Me.localtime = TimeZoneInfo.ConvertTimeFromUtc(DateTime.UtcNow, TimeZoneInfo.FindSystemTimeZoneById(TimeZoneToTimeZoneInfo(timeZoneId)))

                    ' Invalidate repaints with the new time.
                    Me.Invalidate()
                    Return (localtime)
                End If
            Else
                Return (Nothing)
            End If

        Catch ex As Exception
            Return (Nothing)
        End Try

    End Function

    ''' <summary>
    ''' Gets an approximate location from an IP-location web page, then asks the Google Maps Time
    ''' Zone API about that point and computes the offset in hours. Both requests use the same
    ''' WebClient.
    ''' </summary>
    Private Sub checkTZ()

        Dim client As New Net.WebClient()

        Dim doc As String = Nothing

        Dim pattern As String = "\bLatitude.*\<Case 1}"
        Dim rgt As New System.Text.RegularExpressions.Regex(pattern)
        Dim match As String = Nothing

        Dim lngPattern As String = "\bLongitude.*\<Case 1}"
        Dim rgxp As New System.Text.RegularExpressions.Regex(lngPattern)
        Dim lngMatch As String = Nothing

        Try
            doc = client.DownloadString("http://www.ipinfodb.com/my_ip_location.php")
            match = rgt.Match(doc).Value
            lngMatch = rgxp.Match(doc).Value
        Catch ex As Exception
            doc = "Not Found"
        End Try

        ' Removes '<', whitespace, ':' and the label words, leaving only the number from each
        ' match.
        Dim latLngPattern As String = "\<|\s|\:|\bLatitude|\bLongitude"
        Dim latLngRgx As New System.Text.RegularExpressions.Regex(latLngPattern)
        match = latLngRgx.Replace(match, "")
        lngMatch = latLngRgx.Replace(lngMatch, "")


        ' use google api's for timestap compute


        Dim before1970 = CDate("1/1/1970")
        ' Request timestamp: the whole seconds between the Unix epoch and the current UTC time, as
        ' DateDiff counts them.
        Dim dateDifferenec = DateDiff(DateInterval.Second, before1970, DateTime.UtcNow)

        Dim xmlDoc As New Xml.XmlDocument

        ' The cleaned coordinates are joined as latitude,longitude in the query.
        Dim resp = client.DownloadString("https://maps.googleapis.com/maps/api/timezone/xml?location=" & match & "," & lngMatch & "&timestamp=" & dateDifferenec)
        xmlDoc.LoadXml(resp)

        ' raw_offset and dst_offset come back in seconds, so their sum divided by 3600 gives
        ' hours. For example, 3600 + 3600 = 7200, giving 2.
        Dim currentTz As Double = (Convert.ToDouble(xmlDoc.DocumentElement("raw_offset").InnerText()) + Convert.ToDouble(xmlDoc.DocumentElement("dst_offset").InnerText())) / 3600


    End Sub

    ''' <summary>
    ''' Sets txtDigital's text according to the display type. ContactLocal formats GetLocalTime's
    ''' result, World shows the fixed label, and Field reads the bound field for the active table,
    ''' either from the current record or aggregated from a parent through GetValueParent.
    ''' </summary>
    Private Sub RefreshUI()
        Try

            ' Handlers are detached for the refresh and reattached at the end, and Addhandlers
            ' also starts with RemoveHandlers, so repeated refreshes never stack subscriptions. If
            ' anything throws, the Catch logs it and reattaches the handlers, Timer1's included.
            RemoveHandlers()

            If ClockDisplayType = DisplayType.ContactLocal Then
                If ShowSeconds = True Then
                    ' ShowSeconds picks the long or short time format; both follow the current
                    ' culture.
                    txtDigital.Text = GetLocalTime.ToLongTimeString
                Else
                    txtDigital.Text = GetLocalTime.ToShortTimeString
                End If
                ' GetLocalTime returns Nothing, midnight of year 1, when it has no time. In a
                ' culture using these formats that value prints as one of these strings, which are
                ' blanked so the empty result is not shown as a time.
                If txtDigital.Text = "12:00 AM" Or txtDigital.Text = "12:00:00 AM" Then
                    txtDigital.Text = ""
                End If

            ElseIf ClockDisplayType = DisplayType.World Then

                txtDigital.Text = "[Paris]"
            Else

                ' Without a resolvable field there is nothing to read. The handlers removed above
                ' are reattached before leaving.
                If DBFieldDescriptor Is Nothing Then
                    Addhandlers()
                    Exit Sub
                End If

                Select Case TableTypeActive

                    ' List tables read the current item of EntityBindingSource. With no binding
                    ' source, RefreshText is called with Nothing.
                    Case ACTData.ACTTableName.LST_CONTACT
                        If EntityBindingSource Is Nothing Then
                            RefreshText(Nothing)
                        Else
                            RefreshText(DBFieldDescriptor.GetValue(EntityBindingSource.Current))
                        End If

                    Case ACTData.ACTTableName.LST_COMPANY
                        If EntityBindingSource Is Nothing Then
                            RefreshText(Nothing)
                        Else
                            RefreshText(DBFieldDescriptor.GetValue(EntityBindingSource.Current))
                        End If

                    Case ACTData.ACTTableName.LST_GROUP
                        ' When the control's own table matches, the value comes from the host's
                        ' current record. Otherwise GetValueParent aggregates the linked records
                        ' and the cursor becomes a hand.
                        If TableType = ACTData.ACTTableName.TBL_GROUP Then
                            RefreshText(DBFieldDescriptor.GetValue(HostApplication.ApplicationState.CurrentGroup))
                        Else
                            RefreshText(GetValueParent(ACTData.ACTTableName.TBL_GROUP))
                            Me.Cursor = Cursors.Hand
                        End If

                    Case ACTData.ACTTableName.LST_OPPORTUNITY
                        If TableType = ACTData.ACTTableName.TBL_OPPORTUNITY Then
                            ' With no current opportunity RefreshText is not called, and the text
                            ' keeps its previous value.
                            If HostApplication.ApplicationState.CurrentOpportunity IsNot Nothing Then
                                RefreshText(DBFieldDescriptor.GetValue(HostApplication.ApplicationState.CurrentOpportunity))
                            End If
                        Else
                            RefreshText(GetValueParent(ACTData.ACTTableName.TBL_OPPORTUNITY))
                            Me.Cursor = Cursors.Hand
                        End If

                    Case ACTData.ACTTableName.TBL_CONTACT
                        If TableType = ACTData.ACTTableName.TBL_CONTACT Then
                            RefreshText(DBFieldDescriptor.GetValue(HostApplication.ApplicationState.CurrentContact))
                        Else
                            RefreshText(GetValueParent(ACTData.ACTTableName.TBL_CONTACT))
                            Me.Cursor = Cursors.Hand
                        End If

                    Case ACTData.ACTTableName.TBL_COMPANY
                        If TableType = ACTData.ACTTableName.TBL_COMPANY Then
                            RefreshText(DBFieldDescriptor.GetValue(HostApplication.ApplicationState.CurrentCompany))
                        Else
                            RefreshText(GetValueParent(ACTData.ACTTableName.TBL_COMPANY))
                            Me.Cursor = Cursors.Hand
                        End If

                    Case ACTData.ACTTableName.TBL_GROUP
                        If TableType = ACTData.ACTTableName.TBL_GROUP Then
                            RefreshText(DBFieldDescriptor.GetValue(HostApplication.ApplicationState.CurrentGroup))
                        Else
                            RefreshText(GetValueParent(ACTData.ACTTableName.TBL_GROUP))
                            Me.Cursor = Cursors.Hand
                        End If

                    Case ACTData.ACTTableName.TBL_OPPORTUNITY

                        If TableType = ACTData.ACTTableName.TBL_OPPORTUNITY Then
                            If HostApplication.ApplicationState.CurrentOpportunity IsNot Nothing Then
                                RefreshText(DBFieldDescriptor.GetValue(HostApplication.ApplicationState.CurrentOpportunity))
                            End If
                        Else
                            RefreshText(GetValueParent(ACTData.ACTTableName.TBL_OPPORTUNITY))
                            Me.Cursor = Cursors.Hand
                        End If

                    ' Custom tables read the binding source's current item, like the list tables
                    ' above.
                    Case ACTData.ACTTableName.TBL_CUSTOM
                        If DBFieldDescriptor IsNot Nothing Then
                            If EntityBindingSource Is Nothing Then
                                RefreshText(Nothing)
                            Else
                                RefreshText(DBFieldDescriptor.GetValue(EntityBindingSource.Current))
                            End If
                        End If

                    Case ACTData.ACTTableName.TBL_ACTIVITY
                        If DBFieldDescriptor IsNot Nothing Then
                            If EntityBindingSource Is Nothing Then
                                RefreshText(Nothing)
                            Else
                                ' An activity template takes precedence over an activity. Both
                                ' come in through the public Activity and ActivityTemplate
                                ' properties.
                                If ActivityTemplate IsNot Nothing Then
                                    RefreshText(DBFieldDescriptor.GetValue(ActivityTemplate))
                                ElseIf Activity IsNot Nothing Then
                                    RefreshText(DBFieldDescriptor.GetValue(Activity))
                                Else
                                    ' Last resort for activities: the control must sit on a
                                    ' frmSubEntityItemEditGallanexActivities form, otherwise the
                                    ' cast throws and the Catch logs it.
                                    RefreshText(DBFieldDescriptor.GetValue(CType(Me.FindForm, frmSubEntityItemEditGallanexActivities).GetActivity))
                                End If
                            End If
                        End If

                    Case ACTData.ACTTableName.TBL_NOTE

                    Case ACTData.ACTTableName.TBL_HISTORY

                    Case ACTData.ACTTableName.TBL_ATTACHMENT

                    Case ACTData.ACTTableName.TBL_PRODUCTS

                    Case ACTData.ACTTableName.TBL_ASSOCIATIONS

                End Select
            End If

            Addhandlers()

        Catch ex As Exception
            Utilities.LogError.Write(ex, "BaseControl:GetValue")
            Addhandlers()
        End Try
    End Sub
    ''' <summary>
    ''' Without an EntityManager: a contact table whose active table is company reads the field from
    ''' the contact's company, found by CompanyID, and any other case returns the current contact's
    ''' Company text. With a manager, it returns the field values of the records linked to the
    ''' current custom sub-entity, joined with ", ", or an empty string.
    ''' </summary>
    Private Function GetValueParent(ByVal tableName As ACTData.ACTTableName) As String
        Try
            If EntityManager Is Nothing Then
                If TableType = ACTData.ACTTableName.TBL_CONTACT Then
                    If TableTypeActive = ACTData.ACTTableName.TBL_COMPANY Then
                        If Not HostApplication.ApplicationState.CurrentContact.CompanyID.ToString = "00000000-0000-0000-0000-000000000000" Then
                            Dim kCompany As Act.Framework.Companies.Company = Companies.GetCompanyByGuid(HostFramework, HostApplication.ApplicationState.CurrentContact.CompanyID)
                            If kCompany IsNot Nothing Then
                                Return (DBFieldDescriptor.GetValue(kCompany))
                            End If

                        End If
                    End If
                End If

                Return (HostApplication.ApplicationState.CurrentContact.Company)
            Else

                ' Enabled is set back to True on every call that has a manager.
                Me.Enabled = True
                If EntityBindingSource Is Nothing Then
                    Return ("")
                End If

                If EntityBindingSource.Current Is Nothing Then
                    Return (String.Empty)
                Else
                    ' Only CustomSubEntityGallanex items are read; any other current item gives "".
                    If TypeOf EntityBindingSource.Current Is CustomSubEntityGallanex Then
                        Try
                            Select Case tableName


                                Case ACTData.ACTTableName.TBL_GROUP
                                    Dim dbFieldDescriptor As Act.Framework.Groups.GroupFieldDescriptor = Groups.GetGroupFieldDescriptorByDataMember(HostFramework, "TBL_GROUP.NAME")
                                    If dbFieldDescriptor Is Nothing Then
                                        dbFieldDescriptor = Groups.GetGroupFieldDescriptorByDisplayName(HostFramework, "Group Name")
                                    End If

                                    ' Groups and companies are fetched sorted by name descending;
                                    ' opportunities and contacts are sorted ascending. For
                                    ' example, groups Alpha and Beta give "Beta, Alpha" when the
                                    ' bound field is the group name.
                                    Dim sortCriteria(0) As Act.Shared.Collections.SortCriteria
                                    sortCriteria(0) = New Act.Shared.Collections.SortCriteria(dbFieldDescriptor, Global.System.ComponentModel.ListSortDirection.Descending)
                                    Dim KGroups As Act.Framework.Groups.GroupList = CType(EntityBindingSource.Current, CustomSubEntityGallanex).GetGroups(sortCriteria)
                                    If KGroups IsNot Nothing Then
                                        EntityCountGroups = KGroups.Count
                                        Dim slist As String = String.Empty
                                        For Each group As Act.Framework.Groups.Group In KGroups
                                            ' IIf adds the separator only once the list is
                                            ' non-empty, so "" becomes "A", then "A, B". A first
                                            ' value that is itself empty leaves the list empty,
                                            ' and the next item then gets no separator either.
                                            slist += IIf(slist = String.Empty, "", ", ") & Me.DBFieldDescriptor.GetValue(group)
                                        Next
                                        Return (slist)
                                    Else
                                        EntityCountGroups = 0
                                        Return (String.Empty)
                                    End If

                                Case ACTData.ACTTableName.TBL_COMPANY
                                    Dim dbFieldDescriptor As Act.Framework.Companies.CompanyFieldDescriptor = Companies.GetCompanyFieldDescriptorByDataMember(HostFramework, "TBL_COMPANY.NAME")
                                    If dbFieldDescriptor Is Nothing Then
                                        dbFieldDescriptor = Companies.GetCompanyFieldDescriptorByDisplayName(HostFramework, "Company")
                                    End If

                                    Dim sortCriteria(0) As Act.Shared.Collections.SortCriteria
                                    sortCriteria(0) = New Act.Shared.Collections.SortCriteria(dbFieldDescriptor, Global.System.ComponentModel.ListSortDirection.Descending)

                                    Dim KCompanies As Act.Framework.Companies.CompanyList = CType(EntityBindingSource.Current, CustomSubEntityGallanex).GetCompanies(sortCriteria)
                                    If KCompanies IsNot Nothing Then
                                        EntityCountCompany = KCompanies.Count
                                        Dim slist As String = String.Empty
                                        For Each company As Act.Framework.Companies.Company In KCompanies
                                            slist += IIf(slist = String.Empty, "", ", ") & Me.DBFieldDescriptor.GetValue(company)
                                        Next
                                        Return (slist)
                                    Else
                                        EntityCountCompany = 0
                                        Return (String.Empty)
                                    End If

                                Case ACTData.ACTTableName.TBL_OPPORTUNITY
                                    Dim sortCriteria(0) As Act.Shared.Collections.SortCriteria
                                    sortCriteria(0) = New Act.Shared.Collections.SortCriteria(Opportunities.GetOpportunityFieldDescriptorByDisplayNameMutable(HostFramework, "OPPORTUNITY NAME"), Global.System.ComponentModel.ListSortDirection.Ascending)

                                    Dim KOpportunities As Act.Framework.Opportunities.OpportunityList = CType(EntityBindingSource.Current, CustomSubEntityGallanex).GetOpportunities(sortCriteria)
                                    If KOpportunities IsNot Nothing Then
                                        EntityCountOpportunity = KOpportunities.Count
                                        Dim slist As String = String.Empty
                                        For Each opportunity As Act.Framework.Opportunities.Opportunity In KOpportunities
                                            slist += IIf(slist = String.Empty, "", ", ") & DBFieldDescriptor.GetValue(opportunity)
                                        Next
                                        Return (slist)
                                    Else
                                        EntityCountOpportunity = 0
                                        Return (String.Empty)
                                    End If

                                Case ACTData.ACTTableName.TBL_CONTACT
                                    Dim sortCriteria(0) As Act.Shared.Collections.SortCriteria
                                    sortCriteria(0) = New Act.Shared.Collections.SortCriteria(HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.LASTNAME", True), Global.System.ComponentModel.ListSortDirection.Ascending)
                                    If DBFieldDescriptor IsNot Nothing Then

                                        Dim KContacs As Act.Framework.Contacts.ContactList = CType(EntityBindingSource.Current, CustomSubEntityGallanex).GetContacts(sortCriteria)
                                        If KContacs IsNot Nothing Then
                                            EntityCountContact = KContacs.Count
                                            Dim sList As String = String.Empty
                                            For Each contact As Act.Framework.Contacts.Contact In KContacs
                                                sList += IIf(sList = String.Empty, "", ", ") & DBFieldDescriptor.GetValue(contact)
                                            Next
                                            Return (sList)
                                        Else
                                            EntityCountContact = 0
                                            Return (String.Empty)
                                        End If
                                    Else
                                        EntityCountContact = 0
                                        Return (String.Empty)
                                    End If

                                ' Returns an empty string when the custom descriptor, the parent
                                ' ID or the parent name is missing. Otherwise the Select ends and
                                ' the function reaches its final Return Nothing.
                                Case ACTData.ACTTableName.TBL_CUSTOM

                                    If Not actCustomFieldDescriptor Is Nothing Then
                                        Dim pParentEntityID As String = String.Empty
                                        Dim pParentEntityName As String = String.Empty
                                        pParentEntityID = EntityIDFieldDescriptor.GetValue(EntityBindingSource.Current)
                                        pParentEntityName = EntityNameFieldDescriptor.GetValue(EntityBindingSource.Current)

                                        If pParentEntityID = String.Empty Or pParentEntityName = String.Empty Then
                                            Return (String.Empty)
                                        End If
                                    Else
                                        Return (String.Empty)
                                    End If

                                Case ACTData.ACTTableName.TBL_ACTIVITY

                            End Select
                        Catch ex As Exception
                            Return String.Empty
                        End Try
                    Else
                        Return (String.Empty)
                    End If
                End If
            End If

        Catch ex As Exception
            Utilities.LogError.Write(ex, "AttachedTo:RefreshUI")
        End Try

        ' Reached for TBL_ACTIVITY, for a complete custom parent, for tables with no branch, and
        ' after the outer Catch logs an error.
        Return Nothing
    End Function


    Private Sub checkedListBoxControl1_ItemCheck(sender As Object, e As EventArgs)
        SetValue()
    End Sub
    ''' <summary>
    ''' Only items whose state is exactly Checked get SelectedColor. Combined flag states, such as
    ''' Checked with Selected, do not match the equality test.
    ''' </summary>
    Private Sub CheckedListBoxControl1_DrawItem(sender As Object, e As DevExpress.XtraEditors.ListBoxDrawItemEventArgs)
        If e.State = DrawItemState.Checked Then
            e.Appearance.BackColor = SelectedColor

        End If
    End Sub

    Private Sub RefreshText(ByVal value As Object)
        Try
            MessageBox.Show("HERE")

        Catch ex As Exception
            Utilities.LogError.Write(ex, "BaseControl:RefreshText")
        End Try
    End Sub

    Private Sub SetValue()


    End Sub

    ''' <summary>
    ''' LoadPreferences shows the wizard only while this is True.
    ''' </summary>
    Public isBound As Boolean = True

    ''' <summary>
    ''' Returns in the designer. Otherwise it clears every subscription first, so repeated calls
    ''' never attach a handler twice.
    ''' </summary>
    Private Sub Addhandlers()
        If Me.DesignMode Then Exit Sub

        RemoveHandlers()


        Try

            ' Timer and Paint handlers are attached before any host member is touched, so they
            ' stay attached even if a host call below throws into the Catch. AnalogClock_Paint is
            ' attached only here, which is why the designer shows no face or hands.
            AddHandler Timer1.Tick, AddressOf Timer1_Tick
            AddHandler _tmrTick.Tick, AddressOf _tmrTick_Tick
            AddHandler _tmrTime.Tick, AddressOf _tmrTime_Tick
            AddHandler _tmrLoad.Tick, AddressOf _tmrLoad_Tick
            AddHandler _tmrFade.Tick, AddressOf _tmrFade_Tick
            AddHandler Paint, AddressOf AnalogClock_Paint
            AddHandler HostApplication.BeforeLogoff, AddressOf ACTAPP_BeforeLogoff

            'AddHandlers for Not Bound Controls only
            If Not HostApplication Is Nothing Then
                ' Only TBL_CONTACT controls follow the current contact. When the parent is also a
                ' contact, they also follow edits to that contact through its Updated event.
                If TableType = ACTData.ACTTableName.TBL_CONTACT Then
                    AddHandler HostApplication.CurrentContactChanged, RefreshListDetailsEventHandler 'let the binding update the value
                    If TableTypeParent = ACTData.ACTTableName.TBL_CONTACT Then

                        ' Subscribes to the contact that is current at this moment. RemoveHandlers
                        ' detaches from that same contact.
                        _updatedContact = HostApplication.ApplicationState.CurrentContact
                        AddHandler _updatedContact.Updated, RefreshContacEventHandler

                    End If

                End If

                ' Company and group controls refresh on their own current-record change.
                If TableType = ACTData.ACTTableName.TBL_COMPANY Then AddHandler HostApplication.CurrentCompanyChanged, RefreshListDetailsEventHandler

                If TableType = ACTData.ACTTableName.TBL_GROUP Then AddHandler HostApplication.CurrentGroupChanged, RefreshListDetailsEventHandler

                ' CurrentOpportunityChanged is added twice here, and RemoveHandlers removes it
                ' twice, so the pair stays balanced.
                If TableType = ACTData.ACTTableName.TBL_OPPORTUNITY Then

                    AddHandler HostApplication.CurrentOpportunityChanged, RefreshListDetailsEventHandler
                    AddHandler HostApplication.CurrentOpportunityChanging, RefreshListDetailsEventHandler
                    AddHandler HostApplication.CurrentOpportunityPresentationChanged, RefreshListDetailsEventHandler
                    AddHandler HostApplication.CurrentOpportunityChanged, RefreshListDetailsEventHandler

                End If

                ' LayoutChanging is hooked for every table type.
                AddHandler HostApplication.ApplicationState.LayoutChanging, AddressOf ACTAppState_LayoutChanging

                ' The binding source's CurrentItemChanged drives list and custom tables. It is
                ' hooked only while a source is set.
                If EntityBindingSource IsNot Nothing Then
                    AddHandler EntityBindingSource.CurrentItemChanged, RefreshListDetailsEventHandler
                End If

            End If
        Catch ex As Exception
            Utilities.LogError.Write(ex, "BaseControl:Addhandlers")
        End Try


    End Sub

    ''' <summary>
    ''' Detaches everything Addhandlers may have attached, without checking first. Removing a
    ''' handler that was never attached does nothing, so this can be called any number of times.
    ''' </summary>
    Private Sub RemoveHandlers()

        Try
            RemoveHandler Timer1.Tick, AddressOf Timer1_Tick
            RemoveHandler _tmrTick.Tick, AddressOf _tmrTick_Tick
            RemoveHandler _tmrTime.Tick, AddressOf _tmrTime_Tick
            RemoveHandler _tmrLoad.Tick, AddressOf _tmrLoad_Tick
            RemoveHandler _tmrFade.Tick, AddressOf _tmrFade_Tick
            RemoveHandler Paint, AddressOf AnalogClock_Paint
            RemoveHandler HostApplication.BeforeLogoff, AddressOf ACTAPP_BeforeLogoff

            ' Detaches from the remembered contact, not the current one, then forgets it.
            If _updatedContact IsNot Nothing Then
                RemoveHandler _updatedContact.Updated, RefreshContacEventHandler
                _updatedContact = Nothing
            End If
            RemoveHandler HostApplication.CurrentContactChanged, RefreshListDetailsEventHandler
            RemoveHandler HostApplication.CurrentCompanyChanged, RefreshListDetailsEventHandler
            RemoveHandler HostApplication.CurrentGroupChanged, RefreshListDetailsEventHandler
            RemoveHandler HostApplication.CurrentOpportunityChanged, RefreshListDetailsEventHandler
            RemoveHandler HostApplication.CurrentOpportunityChanging, RefreshListDetailsEventHandler
            RemoveHandler HostApplication.CurrentOpportunityPresentationChanged, RefreshListDetailsEventHandler
            RemoveHandler HostApplication.CurrentOpportunityChanged, RefreshListDetailsEventHandler
            RemoveHandler HostApplication.ApplicationState.LayoutChanging, AddressOf ACTAppState_LayoutChanging

            If EntityBindingSource IsNot Nothing Then
                RemoveHandler EntityBindingSource.CurrentItemChanged, RefreshListDetailsEventHandler
            End If

        Catch ex As Exception
            Utilities.LogError.Write(ex, "BaseControl:RemoveHandlers")
        End Try


    End Sub

    ''' <summary>
    ''' Drops all subscriptions when the host raises BeforeLogoff.
    ''' </summary>
    Friend Sub ACTAPP_BeforeLogoff(ByVal Sender As Object, ByVal e As System.EventArgs)
        Try
            RemoveHandlers()
        Catch ex As Exception
            Utilities.LogError.Write(ex, "BaseControl:ACTAppState_LayoutChanging")
        End Try


    End Sub

    Private Sub ACTAppState_LayoutChanging(ByVal layoutFileInfo As Act.UI.LayoutDesigner.LayoutFileInfo, ByVal cea As System.ComponentModel.CancelEventArgs)

        Try
        Catch ex As Exception
            Utilities.LogError.Write(ex, "BaseControl:ACTAppState_LayoutChanging")
        End Try


    End Sub
    ''' <summary>
    ''' isFocused and isHover flip only on a real change, so repeated events do not repaint, and
    ''' LookUpEdit senders are ignored. BaseControl_Paint reads both flags to color the border and
    ''' text.
    ''' </summary>
    Private Sub me_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        If TypeOf (sender) Is LookUpEdit Then
            Exit Sub
        Else
            If isFocused Then Exit Sub
            isFocused = Not (isFocused)
            Me.Invalidate()

        End If
    End Sub
    Private Sub me_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        If TypeOf (sender) Is LookUpEdit Then
            Exit Sub
        Else
            If Not isFocused Then Exit Sub
            isFocused = Not (isFocused)
            Me.Invalidate()
        End If
    End Sub
    Private Sub me_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs)
        If TypeOf (sender) Is LookUpEdit Then
            Exit Sub
        Else
            If isHover Then Exit Sub
            isHover = Not (isHover)
            Me.Invalidate()
        End If

    End Sub
    Private Sub me_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        If TypeOf (sender) Is LookUpEdit Then
            Exit Sub
        Else
            If Not isHover Then Exit Sub
            isHover = Not (isHover)
            Me.Invalidate()
        End If

    End Sub
    ''' <summary>
    ''' When True, focus or hover darkens the border, and at rest the text is darkened instead.
    ''' </summary>
    Private _softenUnFocus As Boolean = True
    <Category("Color")>
    Public Property SoftenUnFocus() As Boolean
        Get
            Return (_softenUnFocus)
        End Get
        Set(ByVal value As Boolean)
            _softenUnFocus = value
        End Set
    End Property

    ''' <summary>
    ''' Negative amount passed to Lighten, so each channel is darkened by 255 x 0.1 = 25.5.
    ''' </summary>
    <Category("Appearance")>
    Public ReadOnly Property FocusColorVar() As Double
        Get
            Return (-0.1)
        End Get
    End Property
    ''' <summary>
    ''' The color FontColor reports in the designer.
    ''' </summary>
    Private _fontUnFocus As Color = Color.Black
    Private isFocused As Boolean = False
    Private isHover As Boolean = False
    ''' <summary>
    ''' In the designer this opens the wizard while no field is chosen. It then sizes the control
    ''' for ClockStyle, fills it with BackGroundColor and draws the border chosen by
    ''' ImpactBorderStyle. AnalogClock_Paint, attached later by Addhandlers, runs after this handler
    ''' and draws the clock over it.
    ''' </summary>
    Private Sub BaseControl_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        If Me.DesignMode Then
            ' LoadPreferences leaves Fieldname non-empty after a cancel, so a cancelled wizard
            ' does not reopen on the next repaint.
            If Fieldname = String.Empty Then

                LoadPreferences()

            End If
        End If


        If ClockStyle = Styles.Analog Then
            Me.Size = New Size(130, 130)

            txtDigital.Visible = False
            txtDigital.Dock = DockStyle.Bottom

        ElseIf ClockStyle = Styles.Digital Then

            ' Digital height is the font's line height plus 6 pixels; a 16-pixel line gives 130 x
            ' 22. Both adds the 130-pixel face above it, giving 130 x 152.
            Me.Size = New Size(130, CInt(txtDigital.Font.GetHeight(e.Graphics) + 6))
            txtDigital.Visible = True
            txtDigital.Dock = DockStyle.Fill
        ElseIf ClockStyle = Styles.Both Then
            Me.Size = New Size(130, CInt(130 + txtDigital.Font.GetHeight(e.Graphics) + 6))
            txtDigital.Visible = True
            txtDigital.Dock = DockStyle.Bottom
        Else
            Me.Size = New Size(130, CInt(130 + txtDigital.Font.GetHeight(e.Graphics) + 6))
            txtDigital.Visible = False
            txtDigital.Dock = DockStyle.Bottom
        End If


        Me.Padding = New Padding(2, 2, 2, 2)


        ' BackGroundColor may be WhiteSmoke for read-only fields; a Transparent color fills
        ' nothing.
        Dim solidBrush As New SolidBrush(BackGroundColor)
        Dim rectangle As New Rectangle(0, 0, Me.Width, Me.Height)
        e.Graphics.FillRectangle(solidBrush, rectangle)
        solidBrush.Dispose()

        Dim pen As New System.Drawing.Pen(BorderColor, BorderSize)


        ' Inset alignment keeps the stroke inside the control's bounds.
        pen.Alignment = PenAlignment.Inset
        ' The native border is switched off on every paint, so only the drawn border shows.
        Me.Border = BorderStyle.None


        ' Example with the default border color, enabled: Lighten with -0.1 gives (116, 154, 200).
        ' Each channel loses 25.5, and the halves round to even.
        If isFocused Or isHover Then
            If SoftenUnFocus = True Then
                pen.Color = Lighten(BorderColor, FocusColorVar)

            End If

            Me.ForeColor = FontColor
        Else
            pen.Color = BorderColor

            If SoftenUnFocus = True Then
                Me.ForeColor = Lighten(FontColor, FocusColorVar)
            Else
                Me.ForeColor = FontColor
            End If

        End If

        ' Underline draws only a bottom line, recolored on focus or hover.
        If Me.ImpactBorderStyle = ImpactBorderStyle.Underline Then

            If isFocused Then
                pen.Color = ProfessionalColors.ButtonPressedBorder
            ElseIf isHover Then
                pen.Color = Color.DarkRed
            Else
            End If

            e.Graphics.DrawLine(pen, 0, Me.Height - 1, Me.Width, Me.Height - 1)

        ElseIf Me.ImpactBorderStyle = ImpactBorderStyle.Classic Then

            pen.Color = Color.Gray
            e.Graphics.DrawRectangle(pen, 0, 0, Me.Width - 0.5F, Me.Height - 0.5F)

        ElseIf Me.ImpactBorderStyle = ImpactBorderStyle.Indicator Then

            ' Indicator draws no border. The pen is disposed here because Exit Sub skips the
            ' Dispose at the end.
            pen.Dispose()
            Exit Sub

        ElseIf Me.ImpactBorderStyle = ImpactBorderStyle.Rounded Then

            ' Rounded first paints the square corner area in the parent's back color, which
            ' requires a Parent, then strokes the rounded path.
            Dim p As Pen = New Pen(Me.Parent.BackColor, 2)

            e.Graphics.DrawRectangle(p, 0, 0, Me.Width - 0.5F, Me.Height - 0.5F)
            p.Dispose()

            Dim rc As Rectangle = Me.ClientRectangle

            rc.X = rc.X
            rc.Y = rc.Y

            ' Shrinking the width and height by one keeps the path's right and bottom edges inside
            ' the client area.
            rc.Width -= 1
            rc.Height -= 1

            Using path As GraphicsPath = GetPath(rc, Me.CornerDiameter)

                If isFocused Then
                    pen.Color = ProfessionalColors.ButtonPressedBorder
                ElseIf isHover Then
                    pen.Color = Color.DarkRed
                Else
                End If

                Using b As Brush = New SolidBrush(pen.Color)

                    rc.Inflate(-1, -1)
                    e.Graphics.SmoothingMode = SmoothingMode.HighQuality
                    e.Graphics.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic

                    ' The pen is built from a brush in the state color, with width BorderSize, and
                    ' high-quality smoothing is on for the curved corners.
                    Using pathPen As New Pen(b, Me.BorderSize)
                        e.Graphics.DrawPath(pathPen, path)
                    End Using
                End Using

            End Using

        ElseIf Me.ImpactBorderStyle = ImpactBorderStyle.Colorfull Then

            If isFocused Then
                pen.Color = ProfessionalColors.ButtonPressedBorder
            ElseIf isHover Then
                pen.Color = Color.DarkRed
            Else
            End If

            e.Graphics.DrawRectangle(pen, 0, 0, Me.Width - 0.5F, Me.Height - 0.5F)

        ElseIf Me.ImpactBorderStyle = ImpactBorderStyle.NoBorder Then

            ' NoBorder draws a frame only while focused.
            If isFocused Then
                pen.Color = ProfessionalColors.ButtonPressedBorder
                e.Graphics.DrawRectangle(pen, 0, 0, Me.Width - 0.5F, Me.Height - 0.5F)

            ElseIf isHover Then
                pen.Color = Color.DarkRed
            Else
            End If

        Else
            ' Any other style value gets a full rectangle in the pen color set above.
            e.Graphics.DrawRectangle(pen, 0, 0, Me.Width - 0.5F, Me.Height - 0.5F)

        End If
        pen.Dispose()


    End Sub

    ''' <summary>
    ''' Doubles r with a left shift and caps it at the height and width. It then adds four r-by-r
    ''' corner arcs, clockwise from the top-left, and closes the figure. An r of 0 or less gives a
    ''' plain rectangle. For example, a 129x129 rectangle with r = 4 gets 8x8 arcs.
    ''' </summary>
    Protected Function GetPath(ByVal rc As Rectangle, ByVal r As Integer) As GraphicsPath

        Dim x As Integer = rc.X
        Dim y As Integer = rc.Y
        Dim w As Integer = rc.Width
        Dim h As Integer = rc.Height
        r <<= 1

        Dim gp As GraphicsPath = New GraphicsPath

        If r > 0 Then

            If r > h Then
                r = h
            End If

            If r > w Then
                r = w
            End If

            gp.AddArc(x, y, r, r, 180, 90)
            gp.AddArc(x + w - r, y, r, r, 270, 90)
            gp.AddArc(x + w - r, y + h - r, r, r, 0, 90)
            gp.AddArc(x, y + h - r, r, r, 90, 90)
            gp.CloseFigure()

        Else

            gp.AddRectangle(rc)

        End If

        Return gp
    End Function
    ''' <summary>
    ''' Adds 255 x amount to each of R, G and B, capped at 255 and floored at 0, keeping alpha; a
    ''' negative amount darkens. The implicit conversion to Integer rounds halves to even. Any
    ''' exception returns the input color unchanged.
    ''' </summary>
    Private Function Lighten(ByVal inColor As Color, ByVal inAmount As Double) As Color
        Try
            Dim RedLighten As Integer = System.Math.Min(255, inColor.R + (255 * inAmount))
            Dim GreenLighten As Integer = System.Math.Min(255, inColor.G + (255 * inAmount))
            Dim BlueLighten As Integer = System.Math.Min(255, inColor.B + (255 * inAmount))

            Return Color.FromArgb(inColor.A, IIf(RedLighten > 0, RedLighten, 0), IIf(GreenLighten > 0, GreenLighten, 0), IIf(BlueLighten > 0, BlueLighten, 0))



        Catch ex As Exception
            Utilities.LogError.Write(ex, "BaseControl:Lighten")
            Return (inColor)
        End Try

    End Function

    ''' <summary>
    ''' Forwards to the parameterless overload; the RefreshOptionsUI argument does not change what
    ''' runs.
    ''' </summary>
    Public Sub CustomizedInitializeComponent(ByVal RefreshOptionsUI As Boolean)
        CustomizedInitializeComponent()

    End Sub


    Friend Sub CustomizedInitializeComponent()

        Try


        Catch ex As Exception
            Utilities.LogError.Write(ex, "CustomizedInitializeComponent")
        End Try


    End Sub


    ''' <summary>
    ''' Maps an IANA zone name, as returned by GeoTimeZone, to the Windows time zone ID that
    ''' TimeZoneInfo.FindSystemTimeZoneById expects. Several IANA names share one Windows ID.
    ''' </summary>
    Private Function TimeZoneToTimeZoneInfo(timeInfo As String) As String

        Select Case timeInfo

            Case "Africa/Bangui"
                Return ("W. Central Africa Standard Time")
            Case "Africa/Cairo"
                Return ("Egypt Standard Time")
            Case "Africa/Casablanca"
                Return ("Morocco Standard Time")
            Case "Africa/Harare"
                Return ("South Africa Standard Time")
            Case "Africa/Johannesburg"
                Return ("South Africa Standard Time")
            Case "Africa/Lagos"
                Return ("W. Central Africa Standard Time")
            Case "Africa/Monrovia"
                Return ("Greenwich Standard Time")
            Case "Africa/Nairobi"
                Return ("E. Africa Standard Time")
            Case "Africa/Windhoek"
                Return ("Namibia Standard Time")
            Case "America/Anchorage"
                Return ("Alaskan Standard Time")
            Case "America/Argentina/San_Juan"
                Return ("Argentina Standard Time")
            Case "America/Asuncion"
                Return ("Paraguay Standard Time")
            Case "America/Bahia"
                Return ("Bahia Standard Time")
            Case "America/Bogota"
                Return ("SA Pacific Standard Time")
            Case "America/Buenos_Aires"
                Return ("Argentina Standard Time")
            Case "America/Caracas"
                Return ("Venezuela Standard Time")
            Case "America/Cayenne"
                Return ("SA Eastern Standard Time")
            Case "America/Chicago"
                Return ("Central Standard Time")
            Case "America/Chihuahua"
                Return ("Mountain Standard Time (Mexico)")
            Case "America/Cuiaba"
                Return ("Central Brazilian Standard Time")
            Case "America/Denver"
                Return ("Mountain Standard Time")
            Case "America/Fortaleza"
                Return ("SA Eastern Standard Time")
            Case "America/Godthab"
                Return ("Greenland Standard Time")
            Case "America/Guatemala"
                Return ("Central America Standard Time")
            Case "America/Halifax"
                Return ("Atlantic Standard Time")
            Case "America/Indianapolis"
                Return ("US Eastern Standard Time")

            Case "America/Indiana/Indianapolis"
                Return ("US Eastern Standard Time")

            Case "America/La_Paz"
                Return ("SA Western Standard Time")
            Case "America/Los_Angeles"
                Return ("Pacific Standard Time")
            Case "America/Mexico_City"
                Return ("Mexico Standard Time")
            Case "America/Montevideo"
                Return ("Montevideo Standard Time")
            Case "America/New_York"
                Return ("Eastern Standard Time")
            Case "America/Noronha"
                Return ("UTC-02")

            Case "America/Phoenix"
                Return ("US Mountain Standard Time")
            Case "America/Regina"
                Return ("Canada Central Standard Time")
            Case "America/Santa_Isabel"
                Return ("Pacific Standard Time (Mexico)")
            Case "America/Santiago"
                Return ("Pacific SA Standard Time")
            Case "America/Sao_Paulo"
                Return ("E. South America Standard Time")
            Case "America/St_Johns"
                Return ("Newfoundland Standard Time")
            Case "America/Tijuana"
                Return ("Pacific Standard Time")
            Case "Antarctica/McMurdo"
                Return ("New Zealand Standard Time")
            Case "Atlantic/South_Georgia"
                Return ("UTC-02")
            Case "Asia/Almaty"
                Return ("Central Asia Standard Time")
            Case "Asia/Amman"
                Return ("Jordan Standard Time")
            Case "Asia/Baghdad"
                Return ("Arabic Standard Time")
            Case "Asia/Baku"
                Return ("Azerbaijan Standard Time")
            Case "Asia/Bangkok"
                Return ("SE Asia Standard Time")
            Case "Asia/Beirut"
                Return ("Middle East Standard Time")
            Case "Asia/Calcutta"
                Return ("India Standard Time")
            Case "Asia/Colombo"
                Return ("Sri Lanka Standard Time")
            Case "Asia/Damascus"
                Return ("Syria Standard Time")
            Case "Asia/Dhaka"
                Return ("Bangladesh Standard Time")
            Case "Asia/Dubai"
                Return ("Arabian Standard Time")
            Case "Asia/Irkutsk"
                Return ("North Asia East Standard Time")
            Case "Asia/Jerusalem"
                Return ("Israel Standard Time")
            Case "Asia/Kabul"
                Return ("Afghanistan Standard Time")
            Case "Asia/Kamchatka"
                Return ("Kamchatka Standard Time")
            Case "Asia/Karachi"
                Return ("Pakistan Standard Time")
            Case "Asia/Katmandu"
                Return ("Nepal Standard Time")
            Case "Asia/Kolkata"
                Return ("India Standard Time")
            Case "Asia/Krasnoyarsk"
                Return ("North Asia Standard Time")
            Case "Asia/Kuala_Lumpur"
                Return ("Singapore Standard Time")
            Case "Asia/Kuwait"
                Return ("Arab Standard Time")
            Case "Asia/Magadan"
                Return ("Magadan Standard Time")
            Case "Asia/Muscat"
                Return ("Arabian Standard Time")
            Case "Asia/Novosibirsk"
                Return ("N. Central Asia Standard Time")
            Case "Asia/Oral"
                Return ("West Asia Standard Time")
            Case "Asia/Rangoon"
                Return ("Myanmar Standard Time")
            Case "Asia/Riyadh"
                Return ("Arab Standard Time")
            Case "Asia/Seoul"
                Return ("Korea Standard Time")
            Case "Asia/Shanghai"
                Return ("China Standard Time")
            Case "Asia/Singapore"
                Return ("Singapore Standard Time")
            Case "Asia/Taipei"
                Return ("Taipei Standard Time")
            Case "Asia/Tashkent"
                Return ("West Asia Standard Time")
            Case "Asia/Tbilisi"
                Return ("Georgian Standard Time")
            Case "Asia/Tehran"
                Return ("Iran Standard Time")
            Case "Asia/Tokyo"
                Return ("Tokyo Standard Time")
            Case "Asia/Ulaanbaatar"
                Return ("Ulaanbaatar Standard Time")
            Case "Asia/Vladivostok"
                Return ("Vladivostok Standard Time")
            Case "Asia/Yakutsk"
                Return ("Yakutsk Standard Time")
            Case "Asia/Yekaterinburg"
                Return ("Ekaterinburg Standard Time")
            Case "Asia/Yerevan"
                Return ("Armenian Standard Time")
            Case "Atlantic/Azores"
                Return ("Azores Standard Time")
            Case "Atlantic/Cape_Verde"
                Return ("Cape Verde Standard Time")
            Case "Atlantic/Reykjavik"
                Return ("Greenwich Standard Time")
            Case "Australia/Adelaide"
                Return ("Cen. Australia Standard Time")
            Case "Australia/Brisbane"
                Return ("E. Australia Standard Time")
            Case "Australia/Darwin"
                Return ("AUS Central Standard Time")
            Case "Australia/Hobart"
                Return ("Tasmania Standard Time")
            Case "Australia/Perth"
                Return ("W. Australia Standard Time")
            Case "Australia/Sydney"
                Return ("AUS Eastern Standard Time")
            Case "Etc/GMT"
                Return ("UTC")
            Case "Etc/GMT+11"
                Return ("UTC-11")
            Case "Etc/GMT+12"
                Return ("Dateline Standard Time")
            Case "Etc/GMT+2"
                Return ("UTC-02")
            Case "Etc/GMT-12"
                Return ("UTC+12")
            Case "Europe/Amsterdam"
                Return ("W. Europe Standard Time")
            Case "Europe/Athens"
                Return ("GTB Standard Time")
            Case "Europe/Belgrade"
                Return ("Central Europe Standard Time")
            Case "Europe/Berlin"
                Return ("W. Europe Standard Time")
            Case "Europe/Brussels"
                Return ("Romance Standard Time")
            Case "Europe/Budapest"
                Return ("Central Europe Standard Time")
            Case "Europe/Dublin"
                Return ("GMT Standard Time")
            Case "Europe/Helsinki"
                Return ("FLE Standard Time")
            Case "Europe/Istanbul"
                Return ("GTB Standard Time")
            Case "Europe/Kiev"
                Return ("FLE Standard Time")
            Case "Europe/London"
                Return ("GMT Standard Time")
            Case "Europe/Minsk"
                Return ("E. Europe Standard Time")
            Case "Europe/Moscow"
                Return ("Russian Standard Time")
            Case "Europe/Paris"
                Return ("Romance Standard Time")
            Case "Europe/Sarajevo"
                Return ("Central European Standard Time")
            Case "Europe/Warsaw"
                Return ("Central European Standard Time")
            Case "Indian/Mauritius"
                Return ("Mauritius Standard Time")
            Case "Pacific/Apia"
                Return ("Samoa Standard Time")
            Case "Pacific/Auckland"
                Return ("New Zealand Standard Time")
            Case "Pacific/Fiji"
                Return ("Fiji Standard Time")
            Case "Pacific/Guadalcanal"
                Return ("Central Pacific Standard Time")
            Case "Pacific/Guam"
                Return ("West Pacific Standard Time")
            Case "Pacific/Honolulu"
                Return ("Hawaiian Standard Time")
            Case "Pacific/Pago_Pago"
                Return ("UTC-11")
            Case "Pacific/Port_Moresby"
                Return ("West Pacific Standard Time")
            Case "Pacific/Tongatapu"
                Return ("Tonga Standard Time")

            ' Unlisted names return an empty string. GetLocalTime's FindSystemTimeZoneById call
            ' then throws, and that method returns Nothing.
            Case Else
                For Each zone As TimeZoneInfo In TimeZoneInfo.GetSystemTimeZones()
                    ' Can't seem to find a data source that maps in this direction,
                    ' so I'll need to construct my cases based on the reverse mapping.
                    Dim dn As String = ""
                Next zone
                Return ("")

        End Select

    End Function

    ''' <summary>
    ''' Refreshes only while the host shows the contact detail view, so GetLocalTime and the bound
    ''' value are kept current only there.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs)
        Try
            If HostApplication.CurrentViewName = "Act.UI.IContactDetailView" Then
                RefreshUI()
            End If
        Catch ex As Exception
            Utilities.LogError.Write(ex, "Timer1_Tick")
        End Try

    End Sub

    ''' <summary>
    ''' Second half of the Default tick: the second hand drops from its 3-degree overshoot back to
    ''' the exact second. The one-shot timer then stops until _tmrTime_Tick restarts it.
    ''' </summary>
    Private Sub _tmrTick_Tick(ByVal _sender As System.Object, ByVal e As System.EventArgs)

        _angleS = localtime.Second * 6

        _tmrTick.Stop()

        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Recomputes every hand angle from localtime and the span, then repaints. The hour angle is
    ''' (hour Mod 12) x 30 plus minute x 6 \ 12; the minute angle is minute x 6 plus second \ 10.
    ''' For example, 3:30:20 gives 90 + 15 = 105 and 180 + 2 = 182.
    ''' </summary>
    Private Sub _tmrTime_Tick(ByVal _sender As System.Object, ByVal e As System.EventArgs)

        _angleH = (((localtime.Hour + _span.Hours) Mod 12) * 30) + ((localtime.Minute + _span.Minutes) * 6 \ 12)
        _angleM = ((localtime.Minute + _span.Minutes) * 6) + (localtime.Second \ 10)

        Select Case _secTick

            Case SecondTicks.Default

                ' Default: 3 degrees past the second, so 15 s gives 93. _tmrTick pulls it back to
                ' 90 after 50 ms.
                _angleS = (localtime.Second * 6) + 3

                _tmrTick.Start()

            Case SecondTicks.Original

                _angleS = localtime.Second * 6

            Case SecondTicks.Rapid

                ' Rapid: 6 degrees per second plus the millisecond share, so 15.5 s gives 90 + 3 =
                ' 93. localtime changes only when GetLocalTime runs, so this follows the last
                ' value it stored.
                _angleS = (localtime.Second * 6) + (localtime.Millisecond * 6 \ 1000)

        End Select

        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Start-up sweep: each 50 ms tick advances the hour and minute hands by their per-tick steps.
    ''' Once the minute hand reaches its target, the hands snap to the exact angles, the sweep stops
    ''' and _tmrTime takes over. A target of 182 is passed on the 31st tick, at 186.
    ''' </summary>
    Private Sub _tmrLoad_Tick(ByVal _sender As System.Object, ByVal e As System.EventArgs)

        _angleS = localtime.Second * 6

        _angleH += _loadHAngle
        _angleM += _loadMAngle

        ' The target is recomputed every tick from localtime, so a refresh during the sweep moves
        ' the finish point.
        If _angleM >= ((localtime.Minute + _span.Minutes) * 6) + (localtime.Second \ 10) Then

            _angleH = (((localtime.Hour + _span.Hours) Mod 12) * 30) + ((localtime.Minute + _span.Minutes) * 6 \ 12)
            _angleM = ((localtime.Minute + _span.Minutes) * 6) + (localtime.Second \ 10)

            Me.Refresh()

            _tmrLoad.Stop()

            _tmrTime.Start()

        Else

            Me.Refresh()

        End If

    End Sub

    ''' <summary>
    ''' Steps _FadeAlpha by 0.1 toward 1 (mouse inside) or toward 0.5 (mouse outside), repainting
    ''' each step and stopping at the limit. A full change takes about five 100 ms ticks.
    ''' </summary>
    Private Sub _tmrFade_Tick(ByVal _sender As System.Object, ByVal e As System.EventArgs)

        Dim _factor As Single

        Select Case _FadeStatus

            Case FadeStatus.In

                _factor = 0.1

            Case FadeStatus.Out

                _factor = -0.1

        End Select

        _FadeAlpha += _factor

        Me.Refresh()

        If _FadeAlpha >= 1 AndAlso _FadeStatus = FadeStatus.In Then

            _FadeAlpha = 1

            _tmrFade.Stop()

        ElseIf _FadeAlpha <= 0.5 AndAlso _FadeStatus = FadeStatus.Out Then

            _FadeAlpha = 0.5

            _tmrFade.Stop()

        End If

    End Sub

    ''' <summary>
    ''' Entering and leaving only set the direction and start the fade timer; _tmrFade_Tick does the
    ''' stepping.
    ''' </summary>
    Private Sub TheClock_MouseEnter(ByVal _sender As System.Object, ByVal e As System.EventArgs) Handles Me.MouseEnter

        _FadeStatus = FadeStatus.In

        _tmrFade.Start()

    End Sub

    Private Sub TheClock_MouseLeave(ByVal _sender As System.Object, ByVal e As System.EventArgs) Handles Me.MouseLeave

        _FadeStatus = FadeStatus.Out

        _tmrFade.Start()

    End Sub
    ''' <summary>
    ''' Draws in a fixed order: face, minute hand, hour hand, then the second hand if ShowSeconds.
    ''' The hour hand therefore sits above the minute hand, and the second hand is on top. Each hand
    ''' method resets the transform it applied, so the next one starts from the untransformed
    ''' origin.
    ''' </summary>
    Private Sub AnalogClock_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)


        DrawBackground(e.Graphics)
        DrawMinuteHand(e.Graphics, _angleM)
        DrawHourHand(e.Graphics, _angleH)

        If ShowSeconds Then

            DrawSecondHand(e.Graphics, _angleS)

        End If


    End Sub

    ''' <summary>
    ''' Returns for Digital. With fade focus on, it draws the 130x130 face through an attribute
    ''' whose alpha scale is 1, so the face itself never fades. Otherwise it draws the image at its
    ''' own size at the origin.
    ''' </summary>
    Private Sub DrawBackground(ByVal g As Graphics)

        If ClockStyle = Styles.Digital Then Return
        If _FadeFocus Then

            Using imgAttribute As New ImageAttributes

                Dim imgMatrix As New ColorMatrix

                imgMatrix.Matrix33 = 1
                imgAttribute.SetColorMatrix(imgMatrix)
                g.DrawImage(My.Resources.clock_modern, New Rectangle(0, 0, 130, 130), 0, 0, 130, 130, GraphicsUnit.Pixel, imgAttribute)

            End Using

        Else

            g.DrawImage(My.Resources.clock_modern, 0, 0)

        End If

    End Sub

    ''' <summary>
    ''' Skips for Digital, and for the year-1 value GetLocalTime stores when both coordinates are 0.
    ''' Translates to the pivot (64, 65), rotates by the angle and draws the 13x129 bitmap centered
    ''' on that point, alpha-scaled by _FadeAlpha when fading is on. It then adds a shadow and
    ''' resets the transform.
    ''' </summary>
    Private Sub DrawMinuteHand(ByVal g As Graphics, ByVal Angle As Single)
        If ClockStyle = Styles.Digital Then Return
        If localtime.Year = 1 Then Return

        Dim _MinuteRect As Rectangle

        ' At exactly 180 degrees, when the OS version string starts with 5.1, the bitmap is placed
        ' one pixel further up and left.
        If Not Angle = 180 Then

            _MinuteRect = New Rectangle(-6, -64, 13, 129)

        Else
            If _ComInfo.OSVersion.StartsWith("5.1") Then

                _MinuteRect = New Rectangle(-7, -65, 13, 129)

            Else

                _MinuteRect = New Rectangle(-6, -64, 13, 129)

            End If
        End If

        g.TranslateTransform(64, 65)
        g.RotateTransform(Angle)

        If _FadeFocus Then

            Using imgAttribute As New ImageAttributes

                Dim imgMatrix As New ColorMatrix

                imgMatrix.Matrix33 = _FadeAlpha
                imgAttribute.SetColorMatrix(imgMatrix)
                g.DrawImage(_imgM, _MinuteRect, 0, 0, 13, 129, GraphicsUnit.Pixel, imgAttribute)


            End Using

        Else

            g.DrawImage(_imgM, _MinuteRect)

        End If

        ' Shadow alpha is 50 - (1 - _FadeAlpha) x 50: 50 at full focus, 25 at the resting 0.5.
        Using _Pen As New Pen(Color.FromArgb(50 - CInt((1 - _FadeAlpha) * 50), Color.Black))

            g.SmoothingMode = SmoothingMode.AntiAlias

            ' Coordinates are in the rotated space. Each 45-degree sector puts the shadow on a
            ' different side and at a different length. Angles outside 0 to 360 match no branch
            ' and get no shadow.
            If Angle >= 45 And Angle < 90 Then

                g.DrawLine(_Pen, 4, 14, 4, -47)
                g.DrawLine(_Pen, 5, 14, 5, -47)

            ElseIf Angle >= 90 And Angle < 135 Then

                g.DrawLine(_Pen, 4, 14, 4, -47)
                g.DrawLine(_Pen, 5, 14, 5, -47)
                g.DrawLine(_Pen, 4, -47, -3, -47)

            ElseIf Angle >= 135 And Angle < 180 Then

                g.DrawLine(_Pen, -4, 14, -4, -47)
                g.DrawLine(_Pen, 4, -47, -3, -47)

            ElseIf Angle >= 180 And Angle < 225 Then

                g.DrawLine(_Pen, -4, 14, -4, -47)
                g.DrawLine(_Pen, -5, 14, -5, -47)
                g.DrawLine(_Pen, 2, -47, -4, -47)

            ElseIf Angle >= 225 And Angle < 270 Then

                g.DrawLine(_Pen, -4, 14, -4, -45)
                g.DrawLine(_Pen, -5, 14, -5, -45)

            ElseIf Angle >= 270 And Angle < 315 Then

                g.DrawLine(_Pen, -4, 15, -4, -44)
                g.DrawLine(_Pen, -5, 15, -5, -44)
                g.DrawLine(_Pen, 3, 15, -4, 15)

            ElseIf Angle >= 315 And Angle < 360 Then

                g.DrawLine(_Pen, 4, 15, 4, -44)
                g.DrawLine(_Pen, 5, 15, 5, -44)
                g.DrawLine(_Pen, -3, 15, 4, 15)

            ElseIf Angle >= 0 And Angle < 45 Then

                g.DrawLine(_Pen, 4, 15, 4, -47)
                g.DrawLine(_Pen, 5, 15, 5, -47)
                g.DrawLine(_Pen, -3, 15, 4, 15)

            End If

        End Using

        ' Resets the transform so later drawing, including the next hand, is not rotated.
        g.ResetTransform()

    End Sub


    ''' <summary>
    ''' Same steps as DrawMinuteHand, using the hour bitmap. Its shadow lines are 10 pixels shorter
    ''' in most sectors, ending at -37 instead of -47.
    ''' </summary>
    Private Sub DrawHourHand(ByVal g As Graphics, ByVal Angle As Single)
        If ClockStyle = Styles.Digital Then Return

        If localtime.Year = 1 Then Return

        Dim _HourRect As Rectangle

        If Not Angle = 180 Then

            _HourRect = New Rectangle(-6, -64, 13, 129)

        Else
            If _ComInfo.OSVersion.StartsWith("5.1") Then

                _HourRect = New Rectangle(-7, -65, 13, 129)

            Else

                _HourRect = New Rectangle(-6, -64, 13, 129)

            End If
        End If

        g.TranslateTransform(64, 65)
        g.RotateTransform(Angle)

        If _FadeFocus Then

            Using imgAttribute As New ImageAttributes

                Dim imgMatrix As New ColorMatrix

                imgMatrix.Matrix33 = _FadeAlpha
                imgAttribute.SetColorMatrix(imgMatrix)

                g.DrawImage(_imgH, _HourRect, 0, 0, 13, 129, GraphicsUnit.Pixel, imgAttribute)


            End Using

        Else

            g.DrawImage(_imgH, _HourRect)

        End If

        Using _Pen As New Pen(Color.FromArgb(50 - CInt((1 - _FadeAlpha) * 50), Color.Black))

            g.SmoothingMode = SmoothingMode.AntiAlias

            If Angle >= 45 And Angle < 90 Then

                g.DrawLine(_Pen, 4, 14, 4, -37)
                g.DrawLine(_Pen, 5, 14, 5, -37)

            ElseIf Angle >= 90 And Angle < 135 Then

                g.DrawLine(_Pen, 4, 14, 4, -37)
                g.DrawLine(_Pen, 5, 14, 5, -37)
                g.DrawLine(_Pen, 4, -37, -3, -37)

            ElseIf Angle >= 135 And Angle < 180 Then

                g.DrawLine(_Pen, -4, 14, -4, -37)
                g.DrawLine(_Pen, 4, -37, -3, -37)

            ElseIf Angle >= 180 And Angle < 225 Then

                g.DrawLine(_Pen, -4, 14, -4, -37)
                g.DrawLine(_Pen, -5, 14, -5, -37)
                g.DrawLine(_Pen, 2, -37, -4, -37)

            ElseIf Angle >= 225 And Angle < 270 Then

                g.DrawLine(_Pen, -4, 14, -4, -35)
                g.DrawLine(_Pen, -5, 14, -5, -35)

            ElseIf Angle >= 270 And Angle < 315 Then

                g.DrawLine(_Pen, -4, 15, -4, -34)
                g.DrawLine(_Pen, -5, 15, -5, -34)
                g.DrawLine(_Pen, 3, 15, -4, 15)

            ElseIf Angle >= 315 And Angle < 360 Then

                g.DrawLine(_Pen, 4, 15, 4, -34)
                g.DrawLine(_Pen, 5, 15, 5, -34)
                g.DrawLine(_Pen, -3, 15, 4, 15)

            ElseIf Angle >= 0 And Angle < 45 Then

                g.DrawLine(_Pen, 4, 15, 4, -37)
                g.DrawLine(_Pen, 5, 15, 5, -37)
                g.DrawLine(_Pen, -3, 15, 4, 15)
            End If

        End Using

        g.ResetTransform()

    End Sub
    ''' <summary>
    ''' Same placement and fading as the other hands, but without a shadow.
    ''' </summary>
    Private Sub DrawSecondHand(ByVal g As Graphics, ByVal Angle As Single)

        If ClockStyle = Styles.Digital Then Return
        If localtime.Year = 1 Then Return

        Dim _SecondRect As Rectangle

        If Not Angle = 180 Then

            _SecondRect = New Rectangle(-6, -64, 13, 129)

        Else
            If _ComInfo.OSVersion.StartsWith("5.1") Then

                _SecondRect = New Rectangle(-7, -65, 13, 129)

            Else

                _SecondRect = New Rectangle(-6, -64, 13, 129)

            End If
        End If

        g.TranslateTransform(64, 65)
        g.RotateTransform(Angle)

        If _FadeFocus Then

            Using imgAttribute As New ImageAttributes

                Dim imgMatrix As New ColorMatrix

                imgMatrix.Matrix33 = _FadeAlpha
                imgAttribute.SetColorMatrix(imgMatrix)

                g.DrawImage(_imgS, _SecondRect, 0, 0, 13, 129, GraphicsUnit.Pixel, imgAttribute)


            End Using

        Else

            g.DrawImage(_imgS, _SecondRect)

        End If

        g.ResetTransform()

    End Sub

#End Region

End Class
End Namespace
