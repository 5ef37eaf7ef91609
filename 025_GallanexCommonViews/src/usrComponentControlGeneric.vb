' Hosts a usrViewGeneric whose creation is put off until the control first paints, then docks it
' into pnlGenericView. The constructor only stores its settings and attaches a paint handler. On
' the first Paint, AddUsrViewSubEntity detaches that handler and builds the view from those
' settings. Callers then reach the view through CurrentViewGeneric, LoadPreferences, DisposeView
' and RemoveAllHandlers. Only DisposeView and RemoveAllHandlers check whether the view exists yet.
Imports Gallanex.Common.Utilities

Public Class usrComponentControlGeneric
    Private HostApplication As Object
    Private HostFramework As Act.Framework.ActFramework
    Private HostApplicationType As Gallanex.Common.Utilities.GallanexEnumorators.HostApplicationType
    Private ApplicationMode As Gallanex.Common.Utilities.GallanexEnumorators.ApplicationMode
    Private PreferencesImpact As Gallanex.Common.Classes.Preferences_Impact
    Private PreferencesComponent As Gallanex.Common.Classes.Preferences_Component
    Private UniquePreferenceFolder As String
    Private _EntityTabMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode
    Private _HostTablename As Gallanex.Common.Classes.ACTData.ACTTableName
    Private _EntityDisplayName As String = String.Empty
    Private _EntityName As String = String.Empty
    Private ComponentStyle As Gallanex.Common.Utilities.GallanexEnumorators.ComponentStyle
    Private _oldname As String = String.Empty

    Private usrViewGeneric As usrViewGeneric
    Private PopulateListOnVisible As Boolean = False
    ''' <summary>
    ''' Kept in a field so that RemoveHandler gets the same delegate that AddHandler attached. A
    ''' parameterless Sub is accepted here through relaxed delegate conversion.
    ''' </summary>
    Private PaintHandler As System.Windows.Forms.PaintEventHandler = AddressOf AddUsrViewSubEntity

    ''' <summary>
    ''' Typed as Object, so callers must cast. It is Nothing until the first paint has created the
    ''' view.
    ''' </summary>
    Public ReadOnly Property CurrentViewGeneric() As Object
        Get
            Return usrViewGeneric

        End Get

    End Property

    Public Overloads Property HostTablename() As Gallanex.Common.Classes.ACTData.ACTTableName
        Get
            Return _HostTablename
        End Get
        Set(ByVal value As Gallanex.Common.Classes.ACTData.ACTTableName)
            _HostTablename = value
        End Set
    End Property
    Public Overloads Property EntityName() As String
        Get
            Return _EntityName
        End Get
        Set(ByVal value As String)
            _EntityName = value
        End Set
    End Property
    Public Overloads Property EntityDisplayName() As String
        Get
            Return _EntityDisplayName
        End Get
        Set(ByVal value As String)
            _EntityDisplayName = value
        End Set
    End Property
    Public Property EntityTabMode() As Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode
        Get
            Return _EntityTabMode
        End Get
        Set(ByVal value As Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode)
            _EntityTabMode = value
        End Set
    End Property

    Public Sub New(HostApplication As Act.UI.ActApplication, HostFramework As Act.Framework.ActFramework, ApplicationMode As Gallanex.Common.Utilities.GallanexEnumorators.ApplicationMode, EntityTabMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode, ComponentStyle As Gallanex.Common.Utilities.GallanexEnumorators.ComponentStyle, HostTableName As Gallanex.Common.Classes.ACTData.ACTTableName, EntityName As String, EntityDisplayName As String, lPopulateListOnVisible As Boolean, PreferencesImpact As Gallanex.Common.Classes.Preferences_Impact, UniquePreferenceFolder As String, HostApplicationType As Gallanex.Common.Utilities.GallanexEnumorators.HostApplicationType)
        MyBase.New()
        InitializeComponent()

        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.ApplicationMode = ApplicationMode
        Me.PreferencesImpact = PreferencesImpact
        Me.UniquePreferenceFolder = UniquePreferenceFolder
        Me.EntityTabMode = EntityTabMode

        Me.ComponentStyle = ComponentStyle
        Me.HostTablename = HostTableName
        Me.EntityName = EntityName
        Me.EntityDisplayName = EntityDisplayName
        PopulateListOnVisible = lPopulateListOnVisible
        Me.HostApplicationType = HostApplicationType
        ' Attaching here rather than building the view now means no view exists until the control
        ' is first painted.
        AddHandler Paint, PaintHandler

    End Sub

    Private Sub usrCustomViewControl_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Has no Nothing check, so calling it before the view exists, or when EntityName was empty,
    ''' throws.
    ''' </summary>
    Public Sub LoadPreferences()
        usrViewGeneric.LoadPreferences()
    End Sub
    ''' <summary>
    ''' Guarded, so it is harmless to call before the first paint.
    ''' </summary>
    Public Sub DisposeView()
        If usrViewGeneric IsNot Nothing Then usrViewGeneric.Dispose()
    End Sub
    Public Sub RemoveAllHandlers()
        If usrViewGeneric IsNot Nothing Then usrViewGeneric.RemoveAllHandlers()
    End Sub

    Private Sub AddUsrViewSubEntity()
        Try

            ' Detached first so creation is tried once only. Even if the code below throws, later
            ' paints will not retry.
            RemoveHandler Paint, PaintHandler
            Cursor.Current = Cursors.WaitCursor
            ' With an empty EntityName no view is made, and CurrentViewGeneric stays Nothing for
            ' good.
            If EntityName <> String.Empty Then

                Me.Dock = DockStyle.Fill
                ' The read-only flag is True only when ApplicationMode is MODE_READONLY. Every
                ' other mode passes False.
                usrViewGeneric = New usrViewGeneric(HostApplication, HostFramework, Nothing, Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode.View, EntityTabMode, ComponentStyle, HostTablename, EntityName, PreferencesImpact, IIf(ApplicationMode = GallanexEnumorators.ApplicationMode.MODE_READONLY, True, False), String.Empty, String.Empty, UniquePreferenceFolder, HostApplicationType)
                pnlGenericView.Controls.Add(usrViewGeneric)
                usrViewGeneric.Dock = DockStyle.Fill
                pnlGenericView.BackColor = Color.Transparent
                ' This assumes the control already has a parent when it paints. If Parent is
                ' Nothing, the exception is logged after the view has already been added.
                Parent.BackColor = Color.Transparent

            End If
        Catch ex As Exception
            ' Errors are only logged. Because the paint handler is already removed, the control
            ' stays without a view.
            LogError.Write(ex, "usrEntityGridExControl.AddEntityGridExControl")
        End Try
    End Sub


End Class
