' Hosts a generic list view for one custom sub-entity inside the host framework. It wires
' host-application events, builds the grid control and resolves the entity manager that supplies
' the rows. The constructors store the host objects and settings, then call
' ImpactInitializeComponent, which sets grid styles, attaches handlers, creates the grid, loads
' the toolbar layout and loads preferences. RefreshFirstTime is the first data load: it restores
' the saved date-range row and decides whether the list refreshes at once. Several field
' descriptors and the activity-tracking manager are looked up lazily and cached in backing fields
' on first use.
Imports Act.Framework
Imports Act.Framework.Companies
Imports Act.Framework.Contacts
Imports Act.Framework.CustomEntities
Imports Act.Framework.Groups
Imports Act.Framework.MutableEntities
Imports Act.Framework.Opportunities
Imports Act.Shared
Imports Act.UI
Imports Act.UI.Core
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.Classes.ACT_Entities
Imports Gallanex.Common.Classes.Groups
Imports Gallanex.Common.Classes.Opportunities
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Utilities
Imports Janus.Windows.UI.CommandBars
Imports System.ComponentModel
Imports Act.Framework.Histories
Imports Act.Framework.Notes
Imports Gallanex.Common.Classes.Histories
Imports Janus.Windows.TimeLine

Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Returns the cached manager when there is one. Otherwise it builds one only when the
    ''' database-scoped preference "&lt;database&gt;.ActivityTracking.Switch" is exactly "TRUE" and
    ''' "&lt;database&gt;.ActivityTracking.CustomTable" names a table. If the descriptor lookup
    ''' fails, Nothing is returned and nothing is cached, so the next read tries again.
    ''' </summary>
    Friend Property EntityManagerProject As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get

            If Me._EntityManagerProject IsNot Nothing Then
                Return Me._EntityManagerProject
            Else

                If Preferences.GetValue(Me.HostFramework.CurrentDatabase & ".ActivityTracking.Switch") = "TRUE" Then
                    Dim stableentity As String
                    stableentity = Preferences.GetValue(Me.HostFramework.CurrentDatabase & ".ActivityTracking.CustomTable")
                    If stableentity <> String.Empty Then
                        If Me._EntityManagerProject Is Nothing Then
                            Dim customEntityDescriptor As CustomEntityDescriptor = Classes.CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, stableentity)
                            If customEntityDescriptor IsNot Nothing Then
                                Me._EntityManagerProject = Me.HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(customEntityDescriptor)
                            End If
                        End If
                        ' Can still be Nothing here when no descriptor matched the configured
                        ' table name.
                        Return Me._EntityManagerProject
                    Else
                        Return Nothing
                    End If
                End If
                Return Nothing
            End If
        End Get
        Set(ByVal value As CustomSubEntityManager(Of CustomSubEntityGallanex))
            ' A value set here wins over the preference-driven lookup on every later read,
            ' including a Nothing that re-enables the lookup.
            Me._EntityManagerProject = value
        End Set
    End Property

    ''' <summary>
    ''' Lazy cache for the contact full-name descriptor, keyed by "TBL_CONTACT.FULLNAME". A Nothing
    ''' result is not remembered, so a failed lookup repeats on each access. The company, group,
    ''' opportunity, history and note properties below follow the same pattern with their own keys.
    ''' </summary>
    Private Property vContactNameFieldDescriptor() As ContactFieldDescriptor
        Get
            If Me._vContactNameFieldDescriptor Is Nothing Then
                Me._vContactNameFieldDescriptor = GetContactFieldDescriptorByANY("TBL_CONTACT.FULLNAME", Me.HostFramework)
            End If
            Return Me._vContactNameFieldDescriptor
        End Get
        Set(ByVal value As ContactFieldDescriptor)
            Me._vContactNameFieldDescriptor = value
        End Set
    End Property
    Private Property vCompanyNameFieldDescriptor() As CompanyFieldDescriptor
        Get
            If Me._vCompanyNameFieldDescriptor Is Nothing Then
                Me._vCompanyNameFieldDescriptor = GetCompanyFieldDescriptorByANY("TBL_COMPANY.COMPANY", Me.HostFramework)
            End If
            Return Me._vCompanyNameFieldDescriptor
        End Get
        Set(ByVal value As CompanyFieldDescriptor)
            Me._vCompanyNameFieldDescriptor = value
        End Set
    End Property
    Private Property vGroupNameFieldDescriptor() As GroupFieldDescriptor
        Get
            If Me._vGroupNameFieldDescriptor Is Nothing Then
                Me._vGroupNameFieldDescriptor = GetGroupFieldDescriptorByANY("TBL_GROUP.NAME", Me.HostFramework)
            End If
            Return Me._vGroupNameFieldDescriptor
        End Get
        Set(ByVal value As GroupFieldDescriptor)
            Me._vGroupNameFieldDescriptor = value
        End Set
    End Property
    Private Property vOpportunityNameFieldDescriptor() As MutableEntityFieldDescriptor
        Get
            If Me._vOpportunityNameFieldDescriptor Is Nothing Then
                ' The opportunity lookup takes its arguments in the reverse order from the others
                ' (framework first) and returns a mutable-entity descriptor type.
                Me._vOpportunityNameFieldDescriptor = GetOpportunityFieldDescriptorByANYMutable(Me.HostFramework, "TBL_OPPORTUNITY.NAME")
            End If
            Return Me._vOpportunityNameFieldDescriptor
        End Get
        Set(ByVal value As MutableEntityFieldDescriptor)
            Me._vOpportunityNameFieldDescriptor = value
        End Set
    End Property
    Private Property vHistoryNameFieldDescriptor() As HistoryFieldDescriptor
        Get
            If Me._vHistoryNameFieldDescriptor Is Nothing Then
                Me._vHistoryNameFieldDescriptor = GetHistoryFieldDescriptorByANY("HISTORY REGARDING", Me.HostFramework)
            End If
            Return Me._vHistoryNameFieldDescriptor
        End Get
        Set(ByVal value As HistoryFieldDescriptor)
            Me._vHistoryNameFieldDescriptor = value
        End Set
    End Property
    Private Property vNoteNameFieldDescriptor() As NoteFieldDescriptor
        Get
            If Me._vNoteNameFieldDescriptor Is Nothing Then
                Me._vNoteNameFieldDescriptor = GetNoteFieldDescriptorByANY("NOTE.NOTE", Me.HostFramework)
            End If
            Return Me._vNoteNameFieldDescriptor
        End Get
        Set(ByVal value As NoteFieldDescriptor)
            Me._vNoteNameFieldDescriptor = value
        End Set
    End Property

    ''' <summary>
    ''' Adds a context-menu command only if no existing command has the same key. An existing
    ''' command keeps its old text and icon. Any failure is logged rather than thrown.
    ''' </summary>
    Public Sub AddPopupMenuItem(ByVal sKey As String, ByVal sText As String, ByVal ico As Icon)

        Try
            Dim bAdd As Boolean = True

            ' The loop runs through all commands, not stopping at the first match, so bAdd ends
            ' False if any key matches.
            For Each cmd As UICommand In Me.ContextMenuGeneric.Commands
                If cmd.Key = sKey Then
                    bAdd = False
                End If
            Next

            If bAdd = True Then
                Dim NewCmd As New UICommand(sKey, sText)
                NewCmd.Icon = ico
                Me.ContextMenuGeneric.Commands.Add(NewCmd)
            End If
        Catch ex As Exception
            LogError.Write(ex, "AddPopupMenuItem")
        End Try
    End Sub
    ''' <summary>
    ''' Same key check as AddPopupMenuItem, but on the toolbar. A matching command is not
    ''' duplicated. Instead it is made visible again by resetting Visible to Default so it takes its
    ''' visibility from its container.
    ''' </summary>
    Public Sub AddToolBarItem(ByVal sKey As String, ByVal sText As String, ByVal ico As Icon)
        Try
            Dim c As UICommandBar = uiToolbarV5

            Dim bAdd As Boolean = True

            For Each cmd As UICommand In c.Commands
                If cmd.Key = sKey Then
                    bAdd = False
                    cmd.Visible = Janus.Windows.UI.InheritableBoolean.Default
                End If
            Next

            If bAdd = True Then
                Dim NewCmd As New UICommand(sKey, sText)

                NewCmd.Icon = ico
                c.Commands.Add(NewCmd)
                ' Wrapping is switched on only when a command is actually added, letting a growing
                ' toolbar flow onto extra rows.
                c.Wrappable = Janus.Windows.UI.InheritableBoolean.True
            End If
        Catch ex As Exception
            LogError.Write(ex, "AddToolBarItem:ico")
        End Try
    End Sub

#Region "ENUMERATORS"

    ''' <summary>
    ''' This overload also reads startup parameters from an XML file when the path exists. A path
    ''' that does not exist is simply skipped and the startup fields keep their defaults.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Object, ByVal HostFramework As ActFramework, ByVal ImpactforACT As Object, _
                   ByVal EntityViewMode As EntityViewMode, ByVal EntityTabMode As EntityTabMode, ByVal ComponentStyle As ComponentStyle, _
                   ByVal HostTableName As ACTData.ACTTableName, ByVal EntityName As String, ByVal Preferences As Preferences_Impact, _
                    ByVal RuntimeMode As Boolean, ByVal StartDataSetPath As String, ByVal DisconnectedDatabaseName As String, _
                    ByVal UniquePreferenceFolderName As String, ByVal HostApplicationType As HostApplicationType, _
                    ByVal StartUpIMPFileNameAndPath As String)


        ' The host objects are assigned before InitializeComponent so they are in place before the
        ' designer code runs.
        Me.HostApplicationType = HostApplicationType
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.ImpactforACT = ImpactforACT


        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.EntityName = EntityName
        Me.HostTableName = HostTableName

        StartUpDataSetPath = StartDataSetPath

        Me.StartUpIMPFileNameAndPath = StartUpIMPFileNameAndPath
        If System.IO.File.Exists(Me.StartUpIMPFileNameAndPath) Then
            Dim oDS As DataSet
            oDS = New StartUpParameters

            ' Only the first row of the first table is read. A file without that row or those
            ' columns throws here, and this constructor has no handler of its own, so the
            ' exception goes to the caller.
            oDS.ReadXml(Me.StartUpIMPFileNameAndPath)

            StartupPadfile = oDS.Tables(0).Rows(0).Item("padfile").ToString
            StartupUsername = oDS.Tables(0).Rows(0).Item("username").ToString
            Startuppw = oDS.Tables(0).Rows(0).Item("pw").ToString
            StartUpConnectString = oDS.Tables(0).Rows(0).Item("connect").ToString
            StartupWorkGroupFolder = oDS.Tables(0).Rows(0).Item("workgroupfolder").ToString

            ' The current database name is the pad file name with its folder and extension
            ' removed.
            StartupCurrentDatabaseName = Gallanex.Common.utilities.Computer.JustFileNameNoExt(StartupPadfile)

        End If

        Me.DisconnectedDatabaseName = DisconnectedDatabaseName

        Me.UniquePreferenceFolderName = UniquePreferenceFolderName

        Me.EntityViewMode = EntityViewMode

        Me.EntityTabMode = EntityTabMode
        Me.ComponentStyle = ComponentStyle

        ' Preferences and RuntimeMode must be set before ImpactInitializeComponent, which loads
        ' preferences and resolves the entity manager.
        Me.Preferences = Preferences
        Me.RuntimeMode = RuntimeMode

        ' Add any initialization after the AfterInitializeComponent() call.
        ImpactInitializeComponent()

    End Sub
    ''' <summary>
    ''' Same initialisation as the other overload, without the startup-parameter file.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Object, ByVal HostFramework As ActFramework, ByVal ImpactforACT As Object, _
                    ByVal EntityViewMode As EntityViewMode, ByVal EntityTabMode As EntityTabMode, ByVal ComponentStyle As ComponentStyle, _
                    ByVal HostTableName As ACTData.ACTTableName, ByVal EntityName As String, ByVal Preferences As Preferences_Impact, _
                     ByVal RuntimeMode As Boolean, ByVal StartDataSetPath As String, ByVal DisconnectedDatabaseName As String, _
                     ByVal UniquePreferenceFolderName As String, ByVal HostApplicationType As HostApplicationType)

        Me.HostApplicationType = HostApplicationType
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.ImpactforACT = ImpactforACT

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.EntityName = EntityName
        Me.HostTableName = HostTableName

        StartUpDataSetPath = StartDataSetPath

        Me.DisconnectedDatabaseName = DisconnectedDatabaseName

        Me.UniquePreferenceFolderName = UniquePreferenceFolderName

        Me.EntityViewMode = EntityViewMode

        Me.EntityTabMode = EntityTabMode
        Me.ComponentStyle = ComponentStyle

        Me.Preferences = Preferences
        Me.RuntimeMode = RuntimeMode

        ' Add any initialization after the AfterInitializeComponent() call.
        ImpactInitializeComponent()

    End Sub
    ''' <summary>
    ''' Finishes setup after the designer code. The steps run in this order: grid styles,
    ''' entity-name check, host event handlers, grid creation, entity manager, toolbar layout,
    ''' preferences, binding source and menu state. Each step group has its own Try block, so a
    ''' failure is logged and later steps in an outer block may still run.
    ''' </summary>
    Private Sub ImpactInitializeComponent()

        Try

            Gallanex.Common.GridEx.GridExFunctions.GridExSetDefaultStyle(GridEX_DateRange)
            Gallanex.Common.GridEx.GridExFunctions.GridExSetDefaultStyle(GridEX_AvailUsers)
            Gallanex.Common.GridEx.GridExFunctions.GridExSetDefaultStyle(GridEX_Custom1)
            Gallanex.Common.GridEx.GridExFunctions.GridExSetDefaultStyle(GridEX_ColorRules)

            ' A blank entity name stops setup after the grid styling. No handlers, grid or entity
            ' manager are created in that case.
            If Me.EntityName = String.Empty Then
                MessageBox.Show("usrViewGeneric:New: Entityname cannot be blank.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            Try

                ' Host event hooks and the host's Refresh and Sort menu commands are attached only
                ' for the ACTV5 host type with a non-Nothing application object. The menu entries
                ' are found by their command-bar name and resource path.
                If Me.HostApplicationType = Utilities.GallanexEnumorators.HostApplicationType.ACTV5 Then
                    If Me.HostApplication IsNot Nothing Then
                        AddHandler CType(Me.HostApplication, ActApplication).BeforeLogoff, AddressOf HostApplicationBeforeLogoff
                        AddHandler CType(Me.HostApplication, ActApplication).AfterLogoff, AddressOf HostApplicationBeforeLogoff
                        AddHandler CType(Me.HostApplication, ActApplication).UIClosing, AddressOf HostApplicationUIClosing
                        AddHandler CType(Me.HostApplication, ActApplication).CurrentViewChanged, AddressOf HostApplicationCurrentViewChanged

                        ACTMenuRefreshCommandBar = CType(Me.HostApplication, ActApplication).Explorer.CommandBarCollection("Connected Menus").ControlCollection("act-ui://com.act/application/menu/view/refresh")
                        AddHandler ACTMenuRefreshCommandBar.Click, AddressOf RefreshList
                        ACTMenuSortCommandBar = CType(Me.HostApplication, ActApplication).Explorer.CommandBarCollection("Connected Menus").ControlCollection("act-ui://com.act/application/menu/edit/sort")
                        AddHandler ACTMenuSortCommandBar.Click, AddressOf ACTMenuSortEventHandler
                    End If

                End If

                Try
                    ' The grid must exist before SetEntityManager, which writes the entity display
                    ' name into the grid's label. If creation fails here, that label write throws
                    ' and is logged inside SetEntityManager.
                    If Me.usrGridExGeneric Is Nothing Then
                        Me.usrGridExGeneric = New usrGridExGeneric(Me.HostApplication, Me.HostFramework, Me)
                        uiPanelSubEntityList.Controls.Add(Me.usrGridExGeneric)
                        Me.usrGridExGeneric.Dock = DockStyle.Fill
                        Me.usrGridExGeneric.Visible = True
                        Me.usrGridExGeneric.BringToFront()

                    End If
                Catch ex As Exception
                    LogError.Write(ex, "usrViewGeneric:New:usrGridExGeneric")
                End Try

                '''2010.07.25
                SetEntityManager(Me.EntityName)

                Try
                    If Me.ACTToolbarMode = True Then
                        'nothing
                    Else

                        Gallanex.Common.GridEx.ToolbarFunctions.ToolbarSaveLayout(ToolbarFileName & ".Base", Me.UiCommandManager1)

                        Gallanex.Common.GridEx.ToolbarFunctions.ToolbarLoadLayout(ToolbarFileName, ToolbarFileName & ".Base", Me.UiCommandManager1, True)

                        'possibly the file was deleted/altered, reload the original toolbase
                        '2010.03.06
                        If Me.UiCommandManager1.CommandBars.Count = 0 Then
                            ' If loading left zero command bars, the base layout is loaded alone
                            ' to restore the designer toolbar.
                            Gallanex.Common.GridEx.ToolbarFunctions.ToolbarLoadLayout(ToolbarFileName & ".Base", "", Me.UiCommandManager1, True)

                        End If
                    End If
                Catch ex As Exception
                    LogError.Write(ex, "ImpactInitializeComponent:ToolbarLoadLayout")

                End Try
                LoadPreferences()


                AddHostAppplicationHandlers()

                Me.EntityBindingSource = New BindingSource
                Me.EntityViewMode = EntityViewMode
                Me.EntityTabMode = EntityTabMode
                SetMenuConditions(False)

            Catch ex As Exception
                LogError.Write(ex, "usrViewGeneric")
            End Try

        Catch ex As Exception
            LogError.Write(ex, "ImpactInitializeComponent")

        End Try
    End Sub

    Private Sub Activities_EventAfterDelete(ByVal Activity As Act.Framework.Activities.Activity)
        Dim st As String = ""
    End Sub

#End Region

#Region "Public Functions/Methods/Commands"

    ''' <summary>
    ''' Performs the first data load. The date-range selection handler is detached while the saved
    ''' row is applied, so setting Row does not trigger its own refresh, and it is re-attached at
    ''' the end.
    ''' </summary>
    Public Sub RefreshFirstTime()
        Try

            RemoveHandler GridEX_DateRange.SelectionChanged, AddressOf GridEX_DateRange_SelectionChanged

            Dim sTempRow As String
            ' The saved row index is stored per entity as a string under
            ' "<EntityName>.Filter.CurrentDateRange".
            sTempRow = Me.PreferencesEntity.GetValue(Me.EntityName & ".Filter.CurrentDateRange")
            ' For group and company-group hosts the saved value is ignored and row 10 is used.
            If Me.HostTableName = ACTData.ACTTableName.CompanyGroups Or Me.HostTableName = ACTData.ACTTableName.Groups Then
                sTempRow = "10"
            End If

            If Me.HostTableName = ACTData.ACTTableName.Contacts Then
                If Me.EntityViewMode = Utilities.GallanexEnumorators.EntityViewMode.Calendar Then

                    ' For contact calendar views, the "Calendar.AlwaysStartupOnTodaysDate"
                    ' preference replaces the saved row with row 1.
                    If Preferences.GetValue("Calendar.AlwaysStartupOnTodaysDate") = "TRUE" Then
                        sTempRow = "1"


                    End If
                End If


            End If

            If sTempRow <> String.Empty Then
                If Me.GridEX_DateRange.RowCount > 0 Then
                    ' The string row index is converted to a number on assignment. An empty
                    ' preference falls through to row 0 below. Rows are set only when the grid has
                    ' rows.
                    Me.GridEX_DateRange.Row = IIf(sTempRow = String.Empty, 0, sTempRow)
                End If
            Else
                If Me.GridEX_DateRange.RowCount > 0 Then
                    Me.GridEX_DateRange.Row = 0
                End If
            End If


            Me.RefreshOptionsUI()


            ' Refresh rule: a dashboard designer host always refreshes. A host whose type name
            ' starts with "DASHBOARDGRID" also refreshes. Any other non-Nothing host refreshes
            ' only when its late-bound IsImpactSuite is not True and the table is Contacts or
            ' Companies. A Nothing host never refreshes.
            If TypeOf Me.ImpactforACT Is Gallanex.Common.Dashboards.frmDashboardDesigner Then
                Me.RefreshList()
            Else
                If Me.ImpactforACT IsNot Nothing Then
                    ' The length test guards the 13-character Substring. For example, a
                    ' 12-character name skips the comparison instead of throwing.
                    If Me.ImpactforACT.GetType().Name.ToUpper.Length > 12 AndAlso _
                        Me.ImpactforACT.GetType().Name.ToUpper.Substring(0, 13) = "DASHBOARDGRID" Then
                        Me.RefreshList()
                    Else
                        If Not Me.ImpactforACT.IsImpactSuite = True Then
                            If Me.HostTableName = ACTData.ACTTableName.Contacts Then
                                Me.RefreshList()
                            End If
                            If Me.HostTableName = ACTData.ACTTableName.Companies Then
                                Me.RefreshList()
                            End If
                        End If
                    End If
                End If
            End If

            AddHandler GridEX_DateRange.SelectionChanged, AddressOf GridEX_DateRange_SelectionChanged
        Catch ex As Exception
            LogError.Write(ex, "usrViewGeneric_Load")
        End Try
    End Sub

    ''' <summary>
    ''' Resolves the descriptor and sub-entity manager for the given entity name. It returns early
    ''' when the framework is not logged on, leaving EntityManager unchanged.
    ''' </summary>
    Private Sub SetEntityManager(ByVal EntityName As String)

        Try

            If HostFramework.IsLoggedOn = False Then
                Return
            End If

            Me.EntityDescriptor = Classes.CustomSubEntity.GetCustomEntityDescriptor(HostFramework, EntityName)
            If Me.EntityDescriptor IsNot Nothing Then
                Me.EntityManager = Me.HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(Me.EntityDescriptor)
            End If

            ' The label shows the managed entity's display name when a manager exists. Otherwise
            ' it falls back to the raw entity name passed to the control.
            If Me.EntityManager IsNot Nothing Then
                Me.usrGridExGeneric.lblEntityDisplayName.Text = Me.EntityManager.ManagedEntity.DisplayName
            Else
                Me.usrGridExGeneric.lblEntityDisplayName.Text = Me.EntityName
            End If


        Catch ex As MutableEntityMetaDataException
            ' Metadata errors from the framework are shown to the user in a dialog. All other
            ' errors are only logged.
            Dim msg As String = "ERROR: ACTAPP:CustomEntities.GetSubEntityManager(" & EntityName & ")" & vbCr & vbCr & ex.Message & vbCr & vbCr & "Please contact Sage/ACT support."
            MessageBox.Show(msg, "ACTAPP", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            LogError.Write(ex, "NEW:AfterInit:EntityName=" & Me.EntityName.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Builds a filter clause holding exactly one date criterion on the given field, between the
    ''' start and end dates. The criterion compares using the short date-time form.
    ''' </summary>
    Friend Function CriteriaDate(ByVal CreatedFieldDescriptor As CustomEntities.CustomEntityFieldDescriptor, ByVal cStartDate As Date, ByVal cEndDate As Date) As IFilterCriteria

        Dim obj As FilterClause = Nothing
        Dim f As New DateFilterCriteria(CreatedFieldDescriptor, cStartDate, cEndDate)
        f.UseShortDateTime = True
        Dim a(0) As IFilterCriteria
        a(0) = f
        obj = New FilterClause(a)

        Return obj

    End Function

#End Region

End Class
