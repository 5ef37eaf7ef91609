' Hosts a generic grid view for one entity inside a panel, and builds the inner usrViewGeneric
' only when this control first paints. The constructor just stores the host objects, preferences
' and display options, then subscribes a one-shot Paint handler. That handler creates the inner
' view, docks it, applies the grid style and names it. The EntityTabMode setter derives the
' effective mode from the host application's current view, so HostApplication must already be set.
' LoadPreferences, RemoveAllHandlers and DisposeView forward to the inner view, and
' LoadPreferences assumes that view exists.
Imports Act.UI
Imports Gallanex.Common.Classes
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Utilities
Imports DevExpress.XtraEditors

Public Class usrComponentControlGeneric

    ''' <summary>
    ''' Held as Object, so CurrentViewName in the EntityTabMode setter is resolved late-bound at run
    ''' time. The constructor supplies an ActApplication.
    ''' </summary>
    Private HostApplication As Object
    Private HostFramework As Act.Framework.ActFramework
    Private HostApplicationType As GallanexEnumorators.HostApplicationType
    Private ApplicationMode As GallanexEnumorators.ApplicationMode
    Private PreferencesImpact As Gallanex.Common.Classes.Preferences_Impact
    Private PreferencesComponent As Gallanex.Common.Classes.Preferences_Component
    Private UniquePreferenceFolder As String
    Private _EntityTabMode As GallanexEnumorators.EntityTabMode
    Private _HostTablename As Gallanex.Common.Classes.ACTData.ACTTableName
    Private _EntityDisplayName As String = String.Empty
    Public Property ShowToolbar As Boolean = False
    Public Property ShowSidePanel As Boolean = False
    Private _EntityName As String = String.Empty
    Private _EntityNameParent As String = String.Empty
    Private ComponentStyle As GallanexEnumorators.ComponentStyle

    Private _oldname As String = String.Empty

    ''' <summary>
    ''' Nothing until the first Paint runs AddUsrViewSubEntity. It also stays Nothing if EntityName
    ''' is empty or the control sits inside a parent form named "DesignerShell".
    ''' </summary>
    Private usrViewGeneric As usrViewGeneric

    Private PopulateListOnVisible As Boolean = False
    ''' <summary>
    ''' A parameterless Sub bound to a PaintEventHandler through relaxed delegate conversion. It is
    ''' kept in a field so the same delegate instance can be removed again in AddUsrViewSubEntity.
    ''' </summary>
    Private PaintHandler As System.Windows.Forms.PaintEventHandler = AddressOf AddUsrViewSubEntity
    Public ReadOnly Property CurrentViewGeneric() As usrViewGeneric
        Get
            Return usrViewGeneric
        End Get
    End Property
    Public Property HostTablename() As Gallanex.Common.Classes.ACTData.ACTTableName
        Get
            Return _HostTablename
        End Get
        Set(ByVal value As Gallanex.Common.Classes.ACTData.ACTTableName)
            _HostTablename = value
        End Set
    End Property
    Public Property EntityNameParent() As String
        Get
            Return _EntityNameParent
        End Get
        Set(ByVal value As String)
            _EntityNameParent = value
        End Set
    End Property
    Public Property EntityName() As String
        Get
            Return _EntityName
        End Get
        Set(ByVal value As String)
            ' Write-once: a value is taken only while the field is still empty. The constructor's
            ' assignment therefore wins, and later non-empty assignments are ignored.
            If _EntityName = String.Empty Then
                _EntityName = value
            End If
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

            If Not Me.Parent Is Nothing Then
                If Me.Parent.GetType().Name = "Impact_CustomTable" Then
                    _EntityTabMode = GallanexEnumorators.EntityTabMode.Tab_Specific
                ElseIf Me.Parent.GetType().Name = "Impact_Activitties" Then
                    _EntityTabMode = GallanexEnumorators.EntityTabMode.Tab_Specific
                ElseIf Me.Parent.GetType().Name = "ListOfGroupsDynamic" Then
                    _EntityTabMode = GallanexEnumorators.EntityTabMode.Tab_Specific
                ElseIf Me.Parent.GetType().Name = "ListOfGroups" Then
                    _EntityTabMode = GallanexEnumorators.EntityTabMode.Tab_Specific
                ElseIf Me.Parent.GetType().Name = "ListOfCompanyDynamic" Then
                    _EntityTabMode = GallanexEnumorators.EntityTabMode.Tab_Specific
                ElseIf Me.Parent.GetType().Name = "ListOfCompany" Then
                    _EntityTabMode = GallanexEnumorators.EntityTabMode.Tab_Specific
                ElseIf Me.Parent.GetType().Name = "ListOfContacts" Then
                    _EntityTabMode = GallanexEnumorators.EntityTabMode.Tab_Specific
                ElseIf Me.Parent.GetType().Name = "ListOfCustomTable" Then
                    _EntityTabMode = GallanexEnumorators.EntityTabMode.Tab_Specific
                ElseIf Me.Parent.GetType().Name = "ListOfChildTables" Then
                    _EntityTabMode = GallanexEnumorators.EntityTabMode.Tab_Specific
                ElseIf Me.Parent.GetType().Name = "ChartOfOpportunities" Then
                    _EntityTabMode = GallanexEnumorators.EntityTabMode.Tab_Specific
                ElseIf Me.Parent.GetType().Name = "ListOfQuickBooksInvoices" Then
                    _EntityTabMode = GallanexEnumorators.EntityTabMode.Tab_Specific
                ElseIf Me.Parent.GetType().Name = "ListOfQuickBooksAP" Then
                    _EntityTabMode = GallanexEnumorators.EntityTabMode.Tab_Specific
                ElseIf Me.Parent.GetType().Name = "ListOfOpportunities" Then
                    _EntityTabMode = GallanexEnumorators.EntityTabMode.Tab_Specific
                ElseIf Me.Parent.GetType().Name = "ListOfNotes" Then
                    _EntityTabMode = GallanexEnumorators.EntityTabMode.Tab_Specific
                ElseIf Me.Parent.GetType().Name = "ListOfHistories" Then
                    _EntityTabMode = GallanexEnumorators.EntityTabMode.Tab_Specific
                ElseIf Me.Parent.GetType().Name = "Impact_Documents" Then
                    _EntityTabMode = GallanexEnumorators.EntityTabMode.Tab_Specific
                End If
            End If

            ' Every branch here assigns, Case Else included, so the stored mode ends up decided by
            ' the host's current view. For example, a company detail view yields
            ' Relating_to_Company, a group detail view yields Relating_to_Group, and any unlisted
            ' view yields Tab_Specific.
            Select Case HostApplication.CurrentViewName
                Case "Act.UI.IContactDetailView", "Act.UI.IContactListView"
                    _EntityTabMode = GallanexEnumorators.EntityTabMode.Tab_Specific
                Case "Act.UI.ICompanyDetailView"
                    _EntityTabMode = GallanexEnumorators.EntityTabMode.Relating_to_Company
                Case "Act.UI.IGroupDetailView"
                    _EntityTabMode = GallanexEnumorators.EntityTabMode.Relating_to_Group
                Case "Act.UI.IOpportunityDetailView"
                    _EntityTabMode = GallanexEnumorators.EntityTabMode.Relating_to_Opportunity
                Case Else
                    _EntityTabMode = GallanexEnumorators.EntityTabMode.Tab_Specific
            End Select

        End Set
    End Property

    ''' <summary>
    ''' Only stores settings and registers the Paint handler; nothing is built or loaded here.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal ApplicationMode As GallanexEnumorators.ApplicationMode, ByVal EntityTabMode As GallanexEnumorators.EntityTabMode, ByVal ComponentStyle As GallanexEnumorators.ComponentStyle, ByVal HostTableName As Gallanex.Common.Classes.ACTData.ACTTableName, ByVal EntityName As String, ByVal EntityDisplayName As String, ByVal lPopulateListOnVisible As Boolean, ByVal PreferencesImpact As Gallanex.Common.Classes.Preferences_Impact, ByVal UniquePreferenceFolder As String, ByVal HostApplicationType As GallanexEnumorators.HostApplicationType, ByVal showToolbar As Boolean, ByVal showSideModePanel As Boolean)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.ApplicationMode = ApplicationMode
        Me.PreferencesImpact = PreferencesImpact
        Me.ShowToolbar = showToolbar
        Me.ShowSidePanel = showSideModePanel

        ' Must come after HostApplication is assigned, because the EntityTabMode setter reads
        ' HostApplication.CurrentViewName. Set any earlier, it would dereference Nothing.
        Me.EntityTabMode = EntityTabMode
        Me.ComponentStyle = ComponentStyle
        Me.HostTablename = HostTableName
        ' This is the first assignment to the write-once EntityName, so it fixes the entity for
        ' the life of the control unless an empty string is passed.
        Me.EntityName = EntityName
        Me.EntityDisplayName = EntityDisplayName
        Me.PopulateListOnVisible = lPopulateListOnVisible
        Me.HostApplicationType = HostApplicationType

        ' Defers building the inner view until the control is first painted.
        AddHandler Me.Paint, PaintHandler
    End Sub

    Private Sub usrCustomViewControl_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Calls through with no Nothing check, so it requires the inner view to have been built by the
    ''' first Paint.
    ''' </summary>
    Public Sub LoadPreferences()
        Me.usrViewGeneric.LoadPreferences()

    End Sub

    ''' <summary>
    ''' Only hides the control when a view existed. The field keeps the disposed instance, so
    ''' CurrentViewGeneric still returns it afterwards.
    ''' </summary>
    Public Sub DisposeView()

        If ((usrViewGeneric Is Nothing) = False) Then
            usrViewGeneric.Dispose()
            Me.Visible = False
        End If
    End Sub
    Public Sub RemoveAllHandlers()
        If ((usrViewGeneric Is Nothing) = False) Then
            Me.usrViewGeneric.RemoveAllHandlers()
        End If
    End Sub
    Private Sub AddUsrViewSubEntity()

        Try
            ' Unsubscribed at the top so the build runs at most once. Paint fires repeatedly, and
            ' removing the handler first also stops later paints from retrying after an early exit
            ' or an exception.
            RemoveHandler Me.Paint, PaintHandler
            If Not Me.Parent Is Nothing Then
                If Not Me.FindForm.ParentForm Is Nothing Then
                    ' Inside a parent form named "DesignerShell" no view is built. Because the
                    ' handler is already removed, this instance will not attempt the build again.
                    If Me.FindForm.ParentForm.Name = "DesignerShell" Then
                        Exit Sub
                    End If
                End If
            End If

            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            ' With an empty EntityName nothing is built, and the control remains an empty panel.
            If EntityName <> String.Empty Then
                Me.Dock = DockStyle.Fill

                ' Builds the view in Generic_View_by_TableName mode from the stored host table,
                ' entity name, tab mode, style, preferences and application mode, passing on the
                ' toolbar and side-panel flags.
                usrViewGeneric = New usrViewGeneric(HostApplication, HostFramework, Nothing, Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode.Generic_View_by_TableName, EntityTabMode, ComponentStyle, HostTablename, EntityName, PreferencesImpact, True, String.Empty, String.Empty, String.Empty, HostApplicationType, Me.ShowToolbar, Me.ShowSidePanel, Me.ApplicationMode)
                pnlGenericView.Controls.Add(usrViewGeneric)
                usrViewGeneric.Dock = DockStyle.Fill

                ' Clears the background of both the panel and the hosting parent control.
                pnlGenericView.BackColor = Color.Transparent
                Me.Parent.BackColor = Color.Transparent

                pnlGenericView.BringToFront()
                ' Switches to the component layout only when neither a toolbar nor a side panel
                ' was requested. If either flag is true, the view keeps its standard layout.
                If Me.ShowToolbar = False And Me.ShowSidePanel = False Then
                    Me.CurrentViewGeneric.ShowAsCompenent()
                End If

                ' Assigned once here, so setting this control's EntityNameParent later changes
                ' only the local field, not the inner view.
                Me.usrViewGeneric.EntityNameParent = EntityNameParent

                ' Applies the shared default grid style to the grid inside the newly created view.
                GridExSetDefaultStyleAbout(usrViewGeneric.usrGridExGeneric.GridEX)

                ' For example, EntityName "Orders" gives the child name "usrViewGeneric_Orders",
                ' which keeps the name distinct per entity.
                Me.usrViewGeneric.Name = "usrViewGeneric_" + EntityName
            End If

        Catch ex As Exception
            ' Any failure during the build is logged rather than rethrown. usrViewGeneric may then
            ' be Nothing or only partly set up, and the wait cursor set above is not restored
            ' here.
            LogError.Write(ex, "usrEntityGridExControl.AddEntityGridExControl")
        End Try
    End Sub

End Class
