' Hosts a Gallanex opportunity list inside a user control and waits to build it until the control
' is first painted. The constructor stores the host application, framework and mode values, hides
' the startup and toolbar panels, and attaches a Paint handler. That handler removes itself, shows
' both panels, then creates, adds, refreshes and docks the list before hiding the panels again.
' CurrentView, LoadPreferences and DisposeView all read the shared list field. That field stays
' Nothing until the first paint, so LoadPreferences and DisposeView do nothing if called earlier.
Imports System
Imports System.Drawing
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Xml.Serialization
Imports Act.Framework.ActFramework
Imports Act.Framework.ActFramework.Core.BusinessTier
Imports Act.Framework.ActFramework.Core.Common
Imports Act.Framework.ActFramework.DocumentsEngine
Imports Act.Framework.ActFramework.Core.Utilities
Imports Act.Framework.ActFramework.Core.ObjectGrid
Imports Act.Framework.ActFramework.Core.CustomViews
Imports Act.UI
Imports Act.UI.UiControls
Imports Act.Shared.Collections

Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Cases
Imports Gallanex.Common.Views
Imports System.Data.SqlClient
Imports Act.Framework.ActFramework.Core.Preferences
Imports System.Windows.Forms

Imports Janus.Windows.UI.Dock
Imports Janus.Windows.UI.CommandBars
Imports Janus.Windows.UI.Tab
Imports Act.Framework
Imports System.Security.AccessControl
Imports Gallanex.Common.Classes.GallanexDBAccessLayer
Imports Gallanex.Common.Hook

Imports Infragistics.Win.UltraWinExplorerBar

Imports Gallanex.Common.Toolkit.Windows.Forms.SplashForm
Imports Gallanex.Common.WebService.UserWebService

Public Class usrTabControlOpportunity
    Private UsrViewOpportunityList As Gallanex.Common.Views.UsrViewOpportunityList
#Region "Enumorators & Public Properties"

    Private HostApplication As ActApplication
    Private HostFramework As ActFramework
    Private _EntityTabMode As GallanexEnumorators.EntityTabMode


    ''' <summary>
    ''' Returns Nothing until the first paint has created the list.
    ''' </summary>
    Public ReadOnly Property CurrentView() As Object
        Get
            Return UsrViewOpportunityList
        End Get
    End Property

    Public Property EntityTabMode() As GallanexEnumorators.EntityTabMode
        Get
            Return _EntityTabMode
        End Get
        Set(ByVal Value As GallanexEnumorators.EntityTabMode)
            _EntityTabMode = Value
        End Set
    End Property

    ''' <summary>
    ''' Backed by the Friend field _EntityViewMode, which starts as TabView until the constructor
    ''' overwrites it.
    ''' </summary>
    Public Property EntityViewMode() As GallanexEnumorators.EntityViewMode
        Get
            Return _EntityViewMode
        End Get
        Set(ByVal Value As GallanexEnumorators.EntityViewMode)
            _EntityViewMode = Value
        End Set
    End Property

    ''' <summary>
    ''' Holds name of entity (case, account, opportunities, etc).
    ''' </summary>
    Private _EntityName As String = String.Empty
    ''' <summary>
    ''' Holds the name of the entity bitmap used for images.
    ''' </summary>
    Private _EntityBitMap As Bitmap = Nothing
    ''' <summary>
    ''' Holds the name of the entity icon used for images.
    ''' </summary>
    Private _EntityIcon As Icon = Nothing
    Private _oldname As String = String.Empty
#End Region
#Region "Public Declarations"

    Private UniquePreferenceFolderName As String = String.Empty
    ''' <summary>
    ''' Held in a field so that RemoveHandler in AddUsrViewSubEntity gets the same delegate instance
    ''' that AddHandler attached; VB's relaxed delegate conversion lets the parameterless sub serve
    ''' as a Paint handler.
    ''' </summary>
    Private AddUsrViewSubEntityEventHandler As New PaintEventHandler(AddressOf AddUsrViewSubEntity)

#End Region
#Region "Friend Declarations"
    Friend _EntityViewMode As EntityViewMode = EntityViewMode.TabView
#End Region
#Region "Constructor"
    Public Sub New(ByVal HostApplication As ActApplication, _
    ByVal HostFramework As ActFramework, _
    ByVal EntityViewMode As Object, _
    ByVal EntityTabMode As Object)

        InitializeComponent()

        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        ' The Object arguments must convert to the enum types, otherwise CType throws and
        ' construction fails.
        Me.EntityViewMode = CType(EntityViewMode, EntityViewMode)
        Me.EntityTabMode = CType(EntityTabMode, EntityTabMode)
        Me.UniquePreferenceFolderName = Me.UniquePreferenceFolderName

        Me.pnlStartup.Visible = False
        Me.pnlToolbar.Visible = False

        '   Load the view only once the control has first been painted for the user.
        AddHandler Me.Paint, AddUsrViewSubEntityEventHandler


    End Sub
#End Region


    Private Sub usrCustomViewControl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    Public Sub LoadPreferences()
        ' UsrViewOpportunityList is Nothing until the first paint, so calling this earlier does
        ' nothing.
        If UsrViewOpportunityList IsNot Nothing Then UsrViewOpportunityList.LoadPreferences()
    End Sub

    Public Sub DisposeView()
        ' Before the first paint has created the list there is nothing to dispose.
        If UsrViewOpportunityList IsNot Nothing Then UsrViewOpportunityList.Dispose()
    End Sub
    Private Sub AddUsrViewSubEntity()
        Try
            Me.pnlStartup.Visible = True
            Me.pnlToolbar.Visible = True
            ' Detached before any other work so that later repaints never create a second list;
            ' because it is already gone if anything below throws, a failed load is not retried on
            ' the next paint.
            RemoveHandler Me.Paint, AddUsrViewSubEntityEventHandler
            Cursor.Current = Cursors.WaitCursor

            ' The list is always created with FilterView and Cases, not with this control's own
            ' EntityViewMode and EntityTabMode values.
            UsrViewOpportunityList = New Gallanex.Common.Views.UsrViewOpportunityList(HostApplication, HostFramework, EntityViewMode.FilterView, EntityTabMode.Cases)
            Me.Controls.Add(UsrViewOpportunityList)
            UsrViewOpportunityList.RefreshOpportunityListPlus()
            ' BringToFront makes the filled list the topmost child, so it sits above the sibling
            ' panels in z-order.
            UsrViewOpportunityList.Dock = DockStyle.Fill
            UsrViewOpportunityList.BringToFront()

            ' The banners are hidden here on success; after an exception the Catch hides them.
            Me.pnlToolbar.Visible = False
            Me.pnlStartup.Visible = False
        Catch ex As Exception
            ' Errors are logged and not rethrown, and both panels are still hidden so the loading
            ' banners do not stay on screen after a failure.
            Gallanex.Common.Utilities.LogError.Write(ex, "UsrViewOpportunityList:AddUsrViewSubEntity")
            Me.pnlToolbar.Visible = False
            Me.pnlStartup.Visible = False
        End Try
    End Sub

End Class
