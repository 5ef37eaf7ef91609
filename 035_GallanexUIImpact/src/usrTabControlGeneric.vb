' Hosts one entity's grid as a tab page and builds its usrViewGeneric lazily on the first paint
' rather than in the constructor. The constructor only stores the host objects and entity
' settings, hides the startup and toolbar panels, and hooks the control's Paint event and the
' host's BeforeLogoff event. On first paint, EntityName decides which table and entity name the
' view is created with; the view is then docked to fill the tab, and the AfterNew and Loaded tab
' events are raised for it. LoadPreferences and DisposeView forward to the view once it exists,
' and logoff tears the view down.
Imports Act.UI
Imports Act.Framework
Imports Gallanex.Common.Views
Imports System.ComponentModel
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.Utilities

Public Class usrTabControlGeneric
    Inherits System.Windows.Forms.UserControl

#Region " Member Variables"
    Private HostApplication As ActApplication
    Private HostFramework As ActFramework
    Private Preferences As Gallanex.Common.Classes.Preferences_Impact
    Private ApplicationMode As GallanexEnumorators.ApplicationMode
    Private _EntityTabMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode
    Private _EntityName As String = String.Empty
    Private _EntityDisplayName As String = String.Empty
    Private _EntityBitMap As Bitmap = Nothing
    Private _EntityIcon As Icon = Nothing
    Private _oldname As String = String.Empty
    ''' <summary>
    ''' Nothing until the first Paint builds the view; LoadPreferences, DisposeView and the logoff
    ''' handler all check for that.
    ''' </summary>
    Private usrViewGeneric As usrViewGeneric
    Private PopulateListOnVisible As Boolean = False

#End Region

    ''' <summary>
    ''' Returns Nothing until the tab has been painted once.
    ''' </summary>
    Public ReadOnly Property CurrentViewGeneric() As usrViewGeneric
        Get
            Return usrViewGeneric
        End Get
    End Property

    Public Property EntityName() As String
        Get
            Return _EntityName
        End Get
        Set(ByVal Value As String)
            _EntityName = Value
        End Set
    End Property

    Public Property EntityDisplayName() As String
        Get
            Return _EntityDisplayName
        End Get
        Set(ByVal Value As String)
            _EntityDisplayName = Value
        End Set
    End Property

    Public Property EntityTabMode() As Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode
        Get
            Return _EntityTabMode
        End Get
        Set(ByVal Value As Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode)
            _EntityTabMode = Value
        End Set
    End Property

#Region " Constructors "
    Public Sub New(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal Preferences As Gallanex.Common.Classes.Preferences_Impact, ByVal ApplicationMode As GallanexEnumorators.ApplicationMode, ByVal EntityTabMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode, ByVal sEntityName As String, ByVal sEntityDisplayName As String,
    ByVal lPopulateListOnVisible As Boolean)
        MyBase.New()

        InitializeComponent()

        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.Preferences = Preferences
        Me.ApplicationMode = ApplicationMode
        Me.EntityTabMode = EntityTabMode
        Me.EntityName = sEntityName
        Me.EntityDisplayName = sEntityDisplayName
        Me.PopulateListOnVisible = lPopulateListOnVisible

        pnlStartup.Visible = False
        pnlToolbar.Visible = False

        ' The Paint handler removes itself on its first run, so the view is built only once, the
        ' first time the tab is drawn.
        AddHandler Me.Paint, AddressOf AddUsrViewSubEntity
        ' Subscribed here rather than in the paint path, so logoff cleanup is wired even for a tab
        ' whose view is never built; in that case the handler's guard does nothing.
        AddHandler HostApplication.BeforeLogoff, AddressOf HostApplicationBeforeLogoff

    End Sub


#End Region

    Private Sub usrCustomViewControl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Needs the view to exist, i.e. the tab has been painted once. Before that this does nothing.
    ''' </summary>
    Public Sub LoadPreferences()
        If Not usrViewGeneric Is Nothing Then usrViewGeneric.LoadPreferences()
    End Sub

    Private Sub HostApplicationBeforeLogoff()
        ' The guard covers a tab that was never painted and so has no view, and one whose page
        ' was removed and disposed.
        If Not usrViewGeneric Is Nothing AndAlso Not usrViewGeneric.IsDisposed Then
            ' The view first gets its own logoff call, then its handlers are removed, and only
            ' then is it disposed.
            usrViewGeneric.HostApplicationBeforeLogoff()
            usrViewGeneric.RemoveAllHandlers()
            usrViewGeneric.Dispose()
        End If

    End Sub

    Public Sub DisposeView()
        ' The field still refers to the view after disposal, so later null checks pass; the logoff
        ' handler's IsDisposed test is what skips a view that is already disposed.
        If Not usrViewGeneric Is Nothing Then usrViewGeneric.Dispose()
    End Sub

    Private Sub AddUsrViewSubEntity(ByVal sender As Object, ByVal e As PaintEventArgs)
        Me.Dock = DockStyle.Fill
        pnlStartup.Visible = True
        pnlToolbar.Visible = True
        ' Removed before the Try, so a failure while building the view is logged once and not
        ' retried on later paints.
        RemoveHandler Me.Paint, AddressOf AddUsrViewSubEntity
        Cursor.Current = Cursors.WaitCursor

        Try
            Me.Dock = DockStyle.Fill


            ' Upper-casing makes the match case-insensitive, e.g. "Notes" and "notes" both pick
            ' the Notes grid; an empty name falls to Case Else.
            Select Case EntityName.ToUpper

                Case "NOTES"

                    'Notes Grid

                    usrViewGeneric = New usrViewGeneric(HostApplication, HostFramework, Nothing, EntityViewMode.ModuleWorkContactView,
                    EntityTabMode, ComponentStyle.List, ACTTableName.Note, "Note", Preferences, True, String.Empty, String.Empty, String.Empty, HostApplicationType.WinForms)

                    usrViewGeneric.Dock = DockStyle.Fill
                    ' Size is copied as well as Dock, so the view starts at the tab's size, and
                    ' Dock keeps it filling the tab on later resizes.
                    usrViewGeneric.Width = Me.Width
                    usrViewGeneric.Height = Me.Height

                    Me.Controls.Add(usrViewGeneric)


                Case "HISTORIES"

                    'Histories Grid

                    usrViewGeneric = New usrViewGeneric(HostApplication, HostFramework, Nothing, EntityViewMode.ModuleWorkContactView,
                    EntityTabMode, ComponentStyle.List, ACTTableName.History, "History", Preferences, True, String.Empty, String.Empty, String.Empty, HostApplicationType.WinForms)

                    usrViewGeneric.Dock = DockStyle.Fill
                    usrViewGeneric.Width = Me.Width
                    usrViewGeneric.Height = Me.Height

                    Me.Controls.Add(usrViewGeneric)

                ' The related-contacts table is passed with "Contact_Contact" as its entity name,
                ' matching how the Notes and Histories branches pass their table's own name.
                Case "CONTACT_CONTACT"

                    'Related Contacts Grid

                    usrViewGeneric = New usrViewGeneric(HostApplication, HostFramework, Nothing, EntityViewMode.ModuleWorkContactView,
                    EntityTabMode, ComponentStyle.List, ACTTableName.Contact_Contact, "Contact_Contact", Preferences, True, String.Empty, String.Empty, String.Empty, HostApplicationType.WinForms)

                    usrViewGeneric.Dock = DockStyle.Fill
                    usrViewGeneric.Width = Me.Width
                    usrViewGeneric.Height = Me.Height

                    Me.Controls.Add(usrViewGeneric)

                ' Any other name gets the ACTUsers table with EntityName itself as the entity
                ' name. The flag before the three empty strings is True only in company mode, and
                ' this is the only branch that calls RefreshList(True) right after adding the
                ' view.
                Case Else

                    'Grids
                    usrViewGeneric = New usrViewGeneric(HostApplication, HostFramework, Nothing, EntityViewMode.ModuleWorkContactView,
                    EntityTabMode, ComponentStyle.List, ACTTableName.ACTUsers, EntityName, Preferences, IIf(ApplicationMode = GallanexEnumorators.ApplicationMode.CompanyMode, True, False), String.Empty, String.Empty, String.Empty,
                    HostApplicationType.WinForms)

                    usrViewGeneric.Dock = DockStyle.Fill
                    usrViewGeneric.Width = Me.Width
                    usrViewGeneric.Height = Me.Height

                    Me.Controls.Add(usrViewGeneric)

                    usrViewGeneric.RefreshList(True)

            End Select

            ' Both events are raised for every branch, with EntityName as both values of the
            ' arguments; if creating the view throws, neither event is raised.
            Gallanex.Common.Toolkit.Tabs.RaiseEventAfterNew(usrViewGeneric, New Gallanex.Common.Classes.CustomViewEventArgs(EntityName, EntityName))
            Gallanex.Common.Toolkit.Tabs.RaiseEventLoaded(usrViewGeneric, New Gallanex.Common.Classes.CustomViewEventArgs(EntityName, EntityName))

        Catch ex As Exception
            LogError.Write(ex, "usrEntityGridExControl.AddEntityGridExControl")
        End Try

        ' Reached after success and after a logged failure alike, so the startup and toolbar
        ' panels are shown only while the view is being built.
        pnlToolbar.Visible = False
        pnlStartup.Visible = False

    End Sub

End Class
