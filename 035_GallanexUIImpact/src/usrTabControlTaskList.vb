' Hosts the task list inside a tab and builds it lazily on the first paint. The constructor stores
' the host objects, modes and preferences, hides the startup and toolbar panels and attaches a
' Paint handler. That handler detaches itself and creates a generic view over the Task table
' labelled "Activity". It then docks the view, runs a first-time refresh followed by a list
' refresh, and brings the view to the front. LoadPreferences and DisposeView forward to the view
' once it is built, and CurrentView returns it typed as usrViewGeneric.
Imports Act.UI
Imports Act.Framework
Imports Gallanex.Common.Classes.UserSetting
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Hook
Imports Gallanex.Common.Enums
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Views
Imports Gallanex.Common.WebService
Imports Gallanex.Common.GridEx

Public Class usrTabControlTaskList


#Region "Constructors"

    ''' <summary>
    ''' Takes the same values as the opportunity tab but in a different order, with Preferences
    ''' last. The Object modes are converted with CType to the enumeration types.
    ''' </summary>
    Public Sub New(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal EntityViewMode As Object, ByVal EntityTabMode As Object, ByVal Preferences As Preferences_Impact)
        InitializeComponent()

        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.EntityViewMode = CType(EntityViewMode, GallanexEnumorators.EntityViewMode)
        Me.EntityTabMode = CType(EntityTabMode, GallanexEnumorators.EntityTabMode)
        Me.Preferences = Preferences

        pnlStartup.Visible = False
        pnlToolbar.Visible = False

        ' The view is not built here; the first Paint triggers AddUsrViewSubEntity through the
        ' stored delegate.
        AddHandler Paint, AddUsrViewSubEntityEventHandler

    End Sub

#End Region

#Region "Event Handlers"

    Private Sub usrCustomViewControl_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Acts only after the first paint has built the view. Before that, UsrViewTaskList is
    ''' Nothing.
    ''' </summary>
    Public Sub LoadPreferences()
        If UsrViewTaskList IsNot Nothing Then UsrViewTaskList.LoadPreferences()
    End Sub

    Public Sub DisposeView()
        If UsrViewTaskList IsNot Nothing Then UsrViewTaskList.Dispose()
    End Sub

#End Region

#Region "Private Methods"

    Private Sub AddUsrViewSubEntity()
        Try
            pnlStartup.Visible = True
            pnlToolbar.Visible = True
            ' Removed before any other work so the build runs once; a repaint after a failure does
            ' not retry it.
            RemoveHandler Paint, AddUsrViewSubEntityEventHandler
            Cursor.Current = Cursors.WaitCursor
            UsrViewTaskList = New usrViewGeneric(HostApplication, HostFramework, Nothing, EntityViewMode, EntityTabMode, GallanexEnumorators.ComponentStyle.None, ACTTableName.Task, "Activity", Preferences, True, String.Empty, String.Empty, String.Empty, GallanexEnumorators.HostApplicationType.Impact)
            UsrViewTaskList.Dock = DockStyle.Fill

            Me.Controls.Add(UsrViewTaskList)
            ' BringToFront comes after both refreshes, so until then the newly added view sits
            ' behind the panels in the z-order.
            UsrViewTaskList.RefreshFirstTime()
            UsrViewTaskList.RefreshList(False)
            UsrViewTaskList.BringToFront()


            pnlToolbar.Visible = False
            pnlStartup.Visible = False
        Catch ex As Exception
            ' On failure the error is logged and the panels are hidden; UsrViewTaskList may
            ' already be assigned, or added to Controls, depending on where the exception
            ' occurred.
            LogError.Write(ex, "usrTaskListTabControl.AddUsrViewSubEntity")
            pnlToolbar.Visible = False
            pnlStartup.Visible = False
        End Try
    End Sub

#End Region

#Region "Read/Write Properties"

    Dim HostApplication As ActApplication
    Dim HostFramework As ActFramework

    Private _EntityName As String = String.Empty

    Private _EntityBitMap As Drawing.Bitmap = Nothing
    Private _EntityIcon As Drawing.Icon = Nothing
    Private _oldname As String = String.Empty


#End Region

#Region "Read Only Properties"

    ''' <summary>
    ''' Typed as usrViewGeneric, unlike the opportunity tab's CurrentView; returns Nothing until the
    ''' first paint.
    ''' </summary>
    ReadOnly Property CurrentView() As usrViewGeneric
        Get
            Return UsrViewTaskList
        End Get
    End Property

#End Region

#Region "Shadows Properties"

    ''' <summary>
    ''' Auto-implemented. Shadows hides any same-named inherited member.
    ''' </summary>
    Shadows Property EntityTabMode() As GallanexEnumorators.EntityTabMode

    Shadows Property EntityViewMode() As GallanexEnumorators.EntityViewMode
        Get
            Return _EntityViewMode
        End Get
        Set(value As GallanexEnumorators.EntityViewMode)
            _EntityViewMode = value
        End Set
    End Property

#End Region

#Region "Controls Definitions"
    Shadows UsrViewTaskList As usrViewGeneric

    Dim Preferences As Preferences_Impact

#End Region

    ''' <summary>
    ''' Stored once so AddHandler and RemoveHandler work on the same delegate instance. Relaxed
    ''' delegate conversion lets the parameterless method act as a PaintEventHandler.
    ''' </summary>
    Dim AddUsrViewSubEntityEventHandler As New System.Windows.Forms.PaintEventHandler(AddressOf Me.AddUsrViewSubEntity)

    ''' <summary>
    ''' Backing field for EntityViewMode; it starts as List and is replaced by the constructor.
    ''' </summary>
    Friend _EntityViewMode As GallanexEnumorators.EntityViewMode = GallanexEnumorators.EntityViewMode.List
End Class
