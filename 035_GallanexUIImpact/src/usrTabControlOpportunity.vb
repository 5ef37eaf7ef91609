' Hosts an opportunity list inside a tab and builds it only when the tab is first drawn. The
' constructor stores the host objects, the preferences and the view and tab modes. It also hides
' the startup and toolbar panels and hooks the control's Paint event. The first paint creates a
' generic view bound to the Opportunity table, docks it over the whole control and loads its rows.
' LoadPreferences and DisposeView forward to that view once it exists, and CurrentView hands it
' out to callers.
#Region " Imports "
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
#End Region
Public Class usrTabControlOpportunity

#Region "Constructors"

    ''' <summary>
    ''' The two mode arguments arrive as Object and are converted with CType, so they must hold
    ''' values of those enumerations; Nothing converts to the enumeration's zero value.
    ''' </summary>
    Public Sub New(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal Preferences As Preferences_Impact, ByVal EntityViewMode As Object, ByVal EntityTabMode As Object)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.Preferences = Preferences
        Me.EntityViewMode = CType(EntityViewMode, GallanexEnumorators.EntityViewMode)
        Me.EntityTabMode = CType(EntityTabMode, GallanexEnumorators.EntityTabMode)

        Me.UniquePreferenceFolderName = Me.UniquePreferenceFolderName

        pnlStartup.Visible = False
        pnlToolbar.Visible = False

        ' Building on the first Paint means the view is only created when the tab is actually
        ' drawn. The stored delegate field is used here so that RemoveHandler can later detach
        ' this same instance.
        AddHandler Paint, AddUsrViewSubEntityEventHandler
    End Sub

#End Region

#Region "Event Handlers"

    Private Sub usrCustomViewControl_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

#End Region

#Region "Methods"

    ''' <summary>
    ''' Acts only after the first paint has built the view. Before that, UsrViewOpportunityList
    ''' is Nothing.
    ''' </summary>
    Public Sub LoadPreferences()
        If UsrViewOpportunityList IsNot Nothing Then UsrViewOpportunityList.LoadPreferences()
    End Sub

    Public Sub DisposeView()
        If UsrViewOpportunityList IsNot Nothing Then UsrViewOpportunityList.Dispose()
    End Sub

#End Region

#Region "Private Methods"

    Private Sub AddUsrViewSubEntity()
        Try
            ' The startup and toolbar panels are visible only while the view is being created and
            ' loaded.
            pnlStartup.Visible = True
            pnlToolbar.Visible = True
            ' Detaching first makes the build run at most once, even if it throws below; without
            ' this, every repaint would create another view.
            RemoveHandler Paint, AddUsrViewSubEntityEventHandler
            Cursor.Current = Cursors.WaitCursor
            UsrViewOpportunityList = New usrViewGeneric(HostApplication, HostFramework, Nothing, EntityViewMode, EntityTabMode, GallanexEnumorators.ComponentStyle.None, ACTTableName.Opportunity, "Opportunity", Preferences, True, String.Empty, String.Empty, String.Empty, GallanexEnumorators.HostApplicationType.Impact)

            UsrViewOpportunityList.Dock = DockStyle.Fill
            Me.Controls.Add(UsrViewOpportunityList)
            ' Controls.Add places the new view at the back of the z-order, behind the panels, so
            ' it is raised explicitly.
            UsrViewOpportunityList.BringToFront()

            UsrViewOpportunityList.RefreshList(True)
            pnlToolbar.Visible = False
            pnlStartup.Visible = False
        Catch ex As Exception
            ' On failure the error is logged and the panels are hidden. The Paint handler stays
            ' detached, so later repaints do not retry the build.
            LogError.Write(ex, "UsrViewOpportunityList:AddUsrViewSubEntity")
            pnlToolbar.Visible = False
            pnlStartup.Visible = False
        End Try
    End Sub
#End Region

#Region "Read/Write Properties"

    Private HostApplication As ActApplication
    Private HostFramework As ActFramework

    Private Preferences As Preferences_Impact

    ''' <summary>
    ''' Auto-implemented. Shadows hides a same-named inherited member rather than overriding it.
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

    Private _EntityName As String = String.Empty

    Private _EntityBitMap As Drawing.Bitmap = Nothing
    Private _EntityIcon As Drawing.Icon = Nothing
    Private _oldname As String = String.Empty
#End Region

#Region "Read Only Properties"

    ''' <summary>
    ''' Declared without an As clause, so it returns Object and callers must cast it to
    ''' usrViewGeneric. It returns Nothing until the first paint.
    ''' </summary>
    ReadOnly Property CurrentView()
        Get
            Return UsrViewOpportunityList
        End Get
    End Property

#End Region

#Region "Control Events"

#End Region

#Region "Controls Definitions"


    Shadows UsrViewOpportunityList As usrViewGeneric
    Dim UniquePreferenceFolderName As String = String.Empty

    ''' <summary>
    ''' Relaxed delegate conversion lets the parameterless AddUsrViewSubEntity serve as a
    ''' PaintEventHandler. Field initializers run before the constructor body, so the delegate
    ''' already exists when AddHandler uses it.
    ''' </summary>
    Dim AddUsrViewSubEntityEventHandler As New System.Windows.Forms.PaintEventHandler(AddressOf Me.AddUsrViewSubEntity)

    ''' <summary>
    ''' Backing store for EntityViewMode; it stays List until the constructor assigns the passed
    ''' mode.
    ''' </summary>
    Friend _EntityViewMode As GallanexEnumorators.EntityViewMode = GallanexEnumorators.EntityViewMode.List

#End Region

End Class
