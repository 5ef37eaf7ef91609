' A tab user control that builds its task-list view lazily, on its first Paint rather than in the
' constructor. The constructor stores the host references and modes, hides the startup and toolbar
' panels, and subscribes the paint handler. That handler unsubscribes itself, creates the view,
' fills the control with it and refreshes the task list. Until that first paint the view is
' Nothing, so LoadPreferences and DisposeView do nothing before then.
Imports Act.Framework
Imports Gallanex.Common.Utilities
Public Class usrTabControlTaskList
#Region "Private Variables"
    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As ActFramework
    Private _EntityTabMode As GallanexEnumorators.EntityTabMode
    Private _EntityName As String = String.Empty
    Private _EntityBitMap As Drawing.Bitmap = Nothing
    Private _EntityIcon As Drawing.Icon = Nothing
    Private _oldname As String = String.Empty
    Private UsrViewTaskList As Common.Views.UsrViewTaskList
    Private UniquePreferenceFolderName As String = String.Empty
#End Region
#Region "Properties"
    ''' <summary>
    ''' Typed as Object. It returns Nothing until the first paint has built the view.
    ''' </summary>
    Public ReadOnly Property CurrentView() As Object
        Get
            Return Me.UsrViewTaskList
        End Get
    End Property
    Public Property EntityTabMode() As GallanexEnumorators.EntityTabMode
        Get
            Return Me._EntityTabMode
        End Get
        Set(ByVal value As GallanexEnumorators.EntityTabMode)
            Me._EntityTabMode = value
        End Set
    End Property
    Public Property EntityViewMode() As GallanexEnumorators.EntityViewMode
        Get
            Return Me._EntityViewMode
        End Get
        Set(ByVal value As GallanexEnumorators.EntityViewMode)
            Me._EntityViewMode = value
        End Set
    End Property
#End Region
    ''' <summary>
    ''' The delegate is kept in a field so that RemoveHandler can detach the same instance that
    ''' AddHandler attached. AddUsrViewSubEntity takes no parameters, yet the delegate still binds
    ''' to the paint signature.
    ''' </summary>
    Dim AddUsrViewSubEntityEventHandler As New System.Windows.Forms.PaintEventHandler(AddressOf AddUsrViewSubEntity)
    ''' <summary>
    ''' Both mode arguments are Object and are converted to the enum types when they are assigned to
    ''' the properties.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal EntityViewMode As Object, ByVal EntityTabMode As Object, ByVal UniquePreferenceFolderName As String)
        MyBase.New()
        ' This call is required by the Windows Form Designer.

        InitializeComponent()
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.EntityViewMode = EntityViewMode
        Me.EntityTabMode = EntityTabMode
        Me.UniquePreferenceFolderName = UniquePreferenceFolderName
        Me.pnlStartup.Visible = False
        Me.pnlToolbar.Visible = False

        ' Add any initialization after the InitializeComponent() call.
        AddHandler Me.Paint, AddUsrViewSubEntityEventHandler
    End Sub
#Region "Overidden Methods"
    ''' <summary>
    ''' Needs the view from the first paint. Before that, UsrViewTaskList is Nothing and this
    ''' does nothing.
    ''' </summary>
    Public Sub LoadPreferences()
        If Me.UsrViewTaskList IsNot Nothing Then Me.UsrViewTaskList.LoadPreferences()
    End Sub
    Public Sub DisposeView()
        If Me.UsrViewTaskList IsNot Nothing Then Me.UsrViewTaskList.Dispose()
    End Sub
#End Region
    Private Sub AddUsrViewSubEntity()
        Try
            Me.pnlStartup.Visible = True
            Me.pnlToolbar.Visible = True
            ' The handler is detached first, so the view is built only once. A later paint does
            ' not retry after a failure.
            RemoveHandler Me.Paint, AddUsrViewSubEntityEventHandler
            Cursor.Current = Cursors.WaitCursor
            ' The view is always built in TaskList mode, using the stored tab mode and an empty
            ' string argument.
            Me.UsrViewTaskList = New Gallanex.Common.Views.UsrViewTaskList(HostApplication, HostFramework, GallanexEnumorators.EntityViewMode.TaskList, _EntityTabMode, String.Empty)
            ' The view is added to Controls before it is refreshed, then docked to fill the
            ' control and brought in front of the panels.
            Me.Controls.Add(Me.UsrViewTaskList)
            Me.UsrViewTaskList.RefreshTaskList()
            Me.UsrViewTaskList.Dock = System.Windows.Forms.DockStyle.Fill
            Me.UsrViewTaskList.BringToFront()
            Me.pnlToolbar.Visible = False
            Me.pnlStartup.Visible = False
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "usrTaskListTabControl.AddUsrViewSubEntity")
            Me.pnlToolbar.Visible = False
            Me.pnlStartup.Visible = False
        End Try
    End Sub

    ''' <summary>
    ''' Defaults to Render, and the constructor replaces it through the EntityViewMode property.
    ''' </summary>
    Friend _EntityViewMode As GallanexEnumorators.EntityViewMode = GallanexEnumorators.EntityViewMode.Render

    Private Sub usrCustomViewControl_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub
End Class
