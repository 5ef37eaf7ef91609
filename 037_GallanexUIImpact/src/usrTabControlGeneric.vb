' Hosts one entity tab and builds its grid view lazily. The constructor only stores the host
' objects and entity settings, hides the startup banner and toolbar, and subscribes to its own
' Paint event. On the first paint, AddUsrViewSubEntity unsubscribes itself, shows a loading
' banner, creates a usrViewGeneric in sub-grid mode chosen by entity name, docks it, hides the
' banner and raises the after-new and loaded events through Tabs. LoadPreferences, DisposeView and
' CurrentViewGeneric all act on that view.
Imports System.ComponentModel
Imports Gallanex.Common
Imports Gallanex.Common.Tools
Imports Gallanex.Common.CMS.Think
Imports Gallanex.Common.CMS.ThinkData
Imports Gallanex.Common.Tools.WinFormsLib
Imports Act.UI
Imports Act.Framework
Imports br.Com.BCSoftware.cls
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.Views
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Toolkit

Public Class usrTabControlGeneric
    Dim HostApplication As ActApplication
    Dim HostFramework As ActFramework
    Dim ApplicationMode As GallanexEnumorators.ApplicationMode
    Dim _EntityTabMode As GallanexEnumorators.EntityTabMode

    Dim _EntityName As String = String.Empty
    Dim _EntityDisplayName As String = String.Empty
    Dim _EntityBitMap As Bitmap = Nothing
    Dim _EntityIcon As Icon = Nothing
    Dim _oldname As String = String.Empty
    ''' <summary>
    ''' Created only inside AddUsrViewSubEntity, so it stays Nothing until the control is first
    ''' painted.
    ''' </summary>
    Dim usrViewGeneric As usrViewGeneric

    Dim PopulateListOnVisible As Boolean = False

    ''' <summary>
    ''' Typed as Object and returns Nothing before the first paint, so callers must check for
    ''' Nothing and cast.
    ''' </summary>
    Public ReadOnly Property CurrentViewGeneric() As Object
        Get
            CurrentViewGeneric = usrViewGeneric
        End Get
    End Property

    Public Property EntityName() As String
        Get
            Return _EntityName
        End Get
        Set(ByVal value As String)
            _EntityName = value
        End Set
    End Property

    Public Property EntityDisplayName() As String
        Get
            Return _EntityDisplayName
        End Get
        Set(ByVal value As String)
            _EntityDisplayName = value
        End Set
    End Property

    Public Property EntityTabMode() As GallanexEnumorators.EntityTabMode
        Get
            Return _EntityTabMode
        End Get
        Set(ByVal value As GallanexEnumorators.EntityTabMode)
            _EntityTabMode = value
        End Set
    End Property

    ''' <summary>
    ''' Nothing here touches data or builds the grid, so creating many tabs stays cheap until each
    ''' one is actually drawn.
    ''' </summary>
    Public Sub New(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal ApplicationMode As GallanexEnumorators.ApplicationMode, ByVal EntityTabMode As GallanexEnumorators.EntityTabMode, ByVal sEntityName As String, ByVal sEntityDisplayName As String, ByVal lPopulateListOnVisible As Boolean)
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.ApplicationMode = ApplicationMode
        Me.EntityTabMode = EntityTabMode

        Me.EntityName = sEntityName
        Me.EntityDisplayName = sEntityDisplayName
        Me.PopulateListOnVisible = lPopulateListOnVisible

        Me.pnlStartup.Visible = False
        Me.pnlToolbar.Visible = False

        ' Ties view creation to the first Paint, so a tab that is never shown never builds its
        ' grid.
        AddHandler Me.Paint, AddressOf AddUsrViewSubEntity
    End Sub

    Private Sub usrCustomViewControl_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

    Public Sub LoadPreferences()
        ' usrViewGeneric is Nothing until the first Paint, so calling this earlier does nothing.
        If usrViewGeneric IsNot Nothing Then usrViewGeneric.LoadPreferences()
    End Sub

    Public Sub DisposeView()
        ' Same rule as LoadPreferences: it does nothing before the view has been built.
        If usrViewGeneric IsNot Nothing Then usrViewGeneric.Dispose()
    End Sub

    Private Sub AddUsrViewSubEntity(ByVal sender As Object, ByVal e As PaintEventArgs)
        Try
            Me.pnlStartup.Visible = True
            Me.pnlToolbar.Visible = True
            ' The handler is removed before DoEvents and the docking below, so a repaint raised by
            ' either cannot re-enter this method and build a second view.
            RemoveHandler Me.Paint, AddressOf AddUsrViewSubEntity
            Cursor.Current = Cursors.WaitCursor
            Me.lblEntityDisplayName.Text = "Loading " & Me.EntityDisplayName
            ' Lets the banner text and wait cursor render before the view construction, which may
            ' take a while.
            Application.DoEvents()
            Me.Dock = DockStyle.Fill

            ' ToUpper makes the match case-insensitive, so "Notes" and "NOTES" both reach the note
            ' table. If EntityName has been set to Nothing, ToUpper throws and control goes to the
            ' Catch below.
            Select Case Me.EntityName.ToUpper
                Case "NOTES"
                    ' The three fixed entities always pass True for this flag, whatever the
                    ' ApplicationMode.
                    usrViewGeneric = New usrViewGeneric(HostApplication, HostFramework, EntityViewMode.SubGrid, EntityTabMode, HostApplicationType.ImpactforACT, ACTTableName.ActNote, "Note", ImpactforACT.Preferences, True, String.Empty, String.Empty, String.Empty)
                    Me.Controls.Add(usrViewGeneric)
                    usrViewGeneric.Dock = DockStyle.Fill

                Case "HISTORIES"
                    usrViewGeneric = New usrViewGeneric(HostApplication, HostFramework, EntityViewMode.SubGrid, EntityTabMode, HostApplicationType.ImpactforACT, ACTTableName.ActHistory, "History", ImpactforACT.Preferences, True, String.Empty, String.Empty, String.Empty)
                    Me.Controls.Add(usrViewGeneric)
                    usrViewGeneric.Dock = DockStyle.Fill

                Case "CONTACT_CONTACT"
                    usrViewGeneric = New usrViewGeneric(HostApplication, HostFramework, EntityViewMode.SubGrid, EntityTabMode, HostApplicationType.ImpactforACT, ACTTableName.ActContactContact, "Contact_Contact", ImpactforACT.Preferences, True, String.Empty, String.Empty, String.Empty)
                    Me.Controls.Add(usrViewGeneric)
                    usrViewGeneric.Dock = DockStyle.Fill

                ' Every other name is treated as a program entity: the name itself is passed to
                ' the view, the flag is True only when ApplicationMode is ActActive, and only this
                ' branch calls RefreshList(True) right after docking.
                Case Else
                    usrViewGeneric = New usrViewGeneric(HostApplication, HostFramework, EntityViewMode.SubGrid, EntityTabMode, HostApplicationType.ImpactforACT, ACTTableName.ActProgram, EntityName, ImpactforACT.Preferences, IIf(ApplicationMode = GallanexEnumorators.ApplicationMode.ActActive, True, False), String.Empty, String.Empty, String.Empty)
                    Me.Controls.Add(usrViewGeneric)
                    usrViewGeneric.Dock = DockStyle.Fill
                    usrViewGeneric.RefreshList(True)
            End Select

            ' The banner and toolbar are visible only while the view is being built.
            Me.pnlToolbar.Visible = False
            Me.pnlStartup.Visible = False

            ' Both events are raised only when the build succeeds, after-new before loaded, with
            ' EntityName passed in both arguments.
            Tabs.RaiseEventAfterNew(usrViewGeneric, New CustomViewEventArgs(EntityName, EntityName))
            Tabs.RaiseEventLoaded(usrViewGeneric, New CustomViewEventArgs(EntityName, EntityName))

        Catch ex As Exception
            ' Errors are logged and not rethrown; the banner and toolbar are hidden as on
            ' success.
            LogError.Write(ex, "usrEntityGridExControl.AddEntityGridExControl")
            Me.pnlToolbar.Visible = False
            Me.pnlStartup.Visible = False
        End Try
    End Sub
End Class
