Option Strict Off

Imports Gallanex.Common.Classes
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Utilities

' Members of UsrViewOpportunityList that its files and callers use and no copy declares: the constructor the
' plug-in (Gallanex.UI.Impact) and the programs create the view by (host, framework, view mode, tab mode), the
' view and tab modes, the current opportunity, the caption, the selection, the command handlers' detach and
' attach, and the activity managers its schedule commands pass (as the task list's).
Partial Public Class UsrViewOpportunityList

    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal EntityViewMode As GallanexEnumorators.EntityViewMode, ByVal EntityTabMode As GallanexEnumorators.EntityTabMode)
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me._EntityViewMode = EntityViewMode
        Me._EntityTabMode = EntityTabMode
        ' The selectors' rule sets, created as the task list creates its own (the copies declare them only).
        oDSOpportunityStatus = New Rules : oDSOpportunityProductList = New Rules : oDSOpportunityProcess = New Rules
        oDSTasksDates = New Rules : oDSTasksAvailUsers = New Rules : oDSTasksOptions = New Rules
        oDSTasksColorsRules = New Rules : oDSOpportunityID = New Rules
        InitializeComponent()
        If HostFramework Is Nothing Then Return
        ' As the task list's constructor: the preferences, the grid in the list's panel, the process tree in
        ' the process panel; the selectors bind at the first refresh.
        LoadPreferences()
        Me.usrGridExOpps = New usrGridExOpps(HostApplication, HostFramework, Me, PreferencesOLP, PreferencesImpact)
        Me.usrGridExOpps.Dock = DockStyle.Fill
        Me.uiPanelOpportunities.Controls.Add(Me.usrGridExOpps)
        Me.usrGridExOpps.GridEXAddHandlers()
        ' As the task list's constructor: the layout folder, the factory layout (the grid's design-time columns) made at the first
        ' start, then the current layout, else the factory one, loaded; the load gives each column its field, which the refresh
        ' fills it from.
        If Not IO.Directory.Exists(PreferencesOLP.AppLayoutFolder) Then IO.Directory.CreateDirectory(PreferencesOLP.AppLayoutFolder)
        CreateBaseLayout(Me.usrGridExOpps.GridEX_Opps)
        Dim Layout As String = PreferencesOLP.AppLayoutFolder & PreferencesOLP.xmlFileNameCurrentLayout(EntityViewMode.ToString)
        If Not IO.File.Exists(Layout) Then Layout = PreferencesOLP.AppLayoutFolder & PreferencesOLP.xmlFileNameBaseLayoutFactory
        GridExFunctions.GridExLoadLayouts(Layout, PreferencesOLP.AppLayoutFolder & PreferencesOLP.xmlFileNameBaseLayoutFactory, Me.usrGridExOpps.GridEX_Opps, HostFramework, GetDataMembersColorRule(), ACTData.ACTTableName.ACT_OPPORTUNITY, Nothing)
        Me.usrProcessTreeView = New TriStateTreeView(HostApplication, HostFramework, Me, ImageListCheckStates)
        Me.usrProcessTreeView.Dock = DockStyle.Fill
        Me.uiPanelProcessContainer.Controls.Add(Me.usrProcessTreeView)
        Me.BindSelectors = True
    End Sub

    Public Property EntityViewMode() As GallanexEnumorators.EntityViewMode
        Get
            Return _EntityViewMode
        End Get
        Set(ByVal Value As GallanexEnumorators.EntityViewMode)
            _EntityViewMode = Value
        End Set
    End Property

    Public Property EntityTabMode() As GallanexEnumorators.EntityTabMode
        Get
            Return _EntityTabMode
        End Get
        Set(ByVal Value As GallanexEnumorators.EntityTabMode)
            _EntityTabMode = Value
        End Set
    End Property

    ''' <summary>The opportunity of the grid's current row (Nothing on a row without data).</summary>
    Public ReadOnly Property CurrentOpportunity() As Act.Framework.Opportunities.Opportunity
        Get
            Dim Row As Janus.Windows.GridEX.GridEXRow = Me.usrGridExOpps.GridEX_Opps.GetRow(Me.usrGridExOpps.GridEX_Opps.Row)
            If Row Is Nothing OrElse Row.DataRow Is Nothing Then Return Nothing
            Return Classes.Opportunities.GetOpportunityByGuid(HostFramework, Row.DataRow.item("OpportunityID").ToString)
        End Get
    End Property

    ''' <summary>What the list holds, for messages: "opportunity" or "opportunities".</summary>
    Public Function Caption(ByVal Plural As Boolean) As String
        Return If(Plural, "opportunities", "opportunity")
    End Function

    ''' <summary>The IDs of the selected opportunities (of all the grid's rows when AllRows), separated by commas.</summary>
    Public Function OpportunityListSelection(ByVal AllRows As Boolean) As String
        Dim IDs As New List(Of String)
        If AllRows Then
            For Each Row As Janus.Windows.GridEX.GridEXRow In Me.usrGridExOpps.GridEX_Opps.GetRows()
                If Row.DataRow IsNot Nothing Then IDs.Add(Row.DataRow.item("OpportunityID").ToString)
            Next
        Else
            For Each Item As Janus.Windows.GridEX.GridEXSelectedItem In Me.usrGridExOpps.GridEX_Opps.SelectedItems
                Dim Row As Janus.Windows.GridEX.GridEXRow = Item.GetRow()
                If Row IsNot Nothing AndAlso Row.DataRow IsNot Nothing Then IDs.Add(Row.DataRow.item("OpportunityID").ToString)
            Next
        End If
        Return String.Join(",", IDs.ToArray())
    End Function

    ''' <summary>Detaches the view's command handler (while rows are deleted); Addhandlers attaches it again.</summary>
    Private Sub RemoveHandlers()
        RemoveHandler UiCommandManager1.CommandClick, AddressOf UiCommandManager1_CommandClick
    End Sub

    Private Sub Addhandlers()
        RemoveHandler UiCommandManager1.CommandClick, AddressOf UiCommandManager1_CommandClick
        AddHandler UiCommandManager1.CommandClick, AddressOf UiCommandManager1_CommandClick
    End Sub

    Private ReadOnly Property EntityManagerExtended() As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            If _EntityManagerExtended Is Nothing Then _EntityManagerExtended = Gallanex.Common.Classes.CustomSubEntity.GetEntityManager(HostFramework, ACTData.GALLANEX_EXTENDED_ACTIVITY)
            Return _EntityManagerExtended
        End Get
    End Property

    Private ReadOnly Property EntityManagerRelation() As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            If _EntityManagerRelation Is Nothing Then _EntityManagerRelation = Gallanex.Common.Classes.CustomSubEntity.GetEntityManager(HostFramework, ACTData.GALLANEX_RELATION_ENTITY_NAME)
            Return _EntityManagerRelation
        End Get
    End Property

End Class
