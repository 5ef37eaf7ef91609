Imports Act.Framework.Activities
Imports Act.Framework.CustomEntities
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes


Partial Public Class UsrViewTaskList
    Inherits System.Windows.Forms.UserControl

#Region "Public Methods"

    Public Function getActivityList() As Act.Framework.Activities.ActivityList
        Return ActivityList
    End Function

    ''' <summary>
    ''' Set the ActivityIDs to be used to initialize the Data Table
    ''' </summary>
    ''' <value>An Collection of Activity GUIDs</value>
    Public Property LookupActivityIDs As Guid()
        Get
            Return _LookupActivityIDs
        End Get
        Set(ByVal value As Guid())
            _LookupActivityIDs = value
        End Set
    End Property
    ''' <summary>
    ''' Set the Starting Date to be loaded from the Database
    ''' </summary>
    ''' <value>A Start Date</value>
    Public Property LookupStartDate As Date
        Get
            Return _LookupStartDate
        End Get
        Set(ByVal value As Date)
            _LookupStartDate = value
        End Set
    End Property
    ''' <summary>
    ''' Set the End Date to be loaded from the Database
    ''' </summary>
    ''' <value>An End Date</value>
    Public Property LookupEndDate As Date
        Get
            Return _LookupEndDate
        End Get
        Set(ByVal value As Date)
            _LookupEndDate = value
        End Set
    End Property
    ''' <summary>
    ''' Set the Task Types to be loaded from the Database
    ''' </summary>
    ''' <value>A DataSet of Activity Types</value>
    Public Property LookupTypes As DataSet
        Get
            Return _LookupTypes
        End Get
        Set(ByVal value As DataSet)
            _LookupTypes = value
        End Set
    End Property
    ''' <summary>
    ''' Set the Priorities to be loaded from the Database
    ''' </summary>
    ''' <value>A DataSet of Activity Priorities</value>
    Public Property LookupPriorities As DataSet
        Get
            Return _LookupPriorities
        End Get
        Set(ByVal value As DataSet)
            _LookupPriorities = value
        End Set
    End Property
    ''' <summary>
    ''' Set the Users to be loaded from the Database
    ''' </summary>
    ''' <value>A DataSet of Activity Attendees</value>
    Public Property LookupUser As DataSet
        Get
            Return _LookupUser
        End Get
        Set(ByVal value As DataSet)
            _LookupUser = value
        End Set
    End Property
    ''' <summary>
    ''' Set if Cleared Tasks should be shown
    ''' </summary>
    ''' <value>True:Shows Cleared Tasks, False: Hides them</value>
    Public Property LookupShowCleared As Boolean
        Get
            Return _LookupShowCleared
        End Get
        Set(ByVal value As Boolean)
            _LookupShowCleared = value
        End Set
    End Property
    ''' <summary>
    ''' Set if Private Tasks should be shown
    ''' </summary>
    ''' <value>True:Shows Private Tasks, False: Hides them</value>
    Public Property LookupShowPrivate As Boolean
        Get
            Return _LookupShowPrivate
        End Get
        Set(ByVal value As Boolean)
            _LookupShowPrivate = value
        End Set
    End Property
    ''' <summary>
    ''' Set if Timeless Tasks should be shown
    ''' </summary>
    ''' <value>True:Shows Timeless Tasks, False: Hides them</value>
    Public Property LookupShowOnlyTimeless As Boolean
        Get
            Return _LookupShowOnlyTimeless
        End Get
        Set(ByVal value As Boolean)
            _LookupShowOnlyTimeless = value
        End Set
    End Property

    ''' <summary>
    ''' Since this Control is used as an Addin to the Calendar Views it needs to adopt the Layout of these
    ''' </summary>
    ''' <param name="key">Key to Commandbar</param>
    ''' <param name="txt">Text to be displayed</param>
    Public Sub SetCommandbarText(ByVal key As String, ByVal txt As String)
        Try
            UiCommandManager1.Commands(key).Text = txt
        Catch ex As Exception

        End Try
    End Sub
    Public Sub SetToolbarTagString(ByVal key As String, ByVal txt As String)
        Try
            uiTaskListToolbarExtended.Commands(key).TagString = txt
            uiTaskListToolbarExtended.Commands(key).ToolTipText = txt
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Since this Control is used as an Addin to the Calendar Views it needs to adopt the Layout of these
    ''' </summary>
    ''' <param name="key">Key to Toolbar</param>
    ''' <param name="txt">Text to be displayed</param>
    Public Sub SetToolbarText(ByVal key As String, ByVal txt As String)
        Try
            uiTaskListToolbarExtended.Commands(key).Text = txt
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Since this Control is used as an Addin to the Calendar Views it needs to adopt the Layout of these
    ''' </summary>
    ''' <param name="key">Key to Toolbar</param>
    ''' <param name="visible">Set if itam is visible or not</param>
    Public Sub SetToolbarItem(ByVal key As String, ByVal visible As Boolean)
        Try

            If visible Then
                uiTaskListToolbarExtended.Commands(key).Visible = Janus.Windows.UI.InheritableBoolean.True
            Else
                uiTaskListToolbarExtended.Commands(key).Visible = Janus.Windows.UI.InheritableBoolean.False
            End If


        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Since this Control is used as an Addin to the Calendar Views it needs to adopt the Layout of these
    ''' </summary>
    ''' <param name="enabled">Toolbar enabled true|false</param>
    Public Sub SetToolbarEnabled(ByVal enabled As Boolean)
        Try
            uiTaskListToolbarExtended.Enabled = enabled
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Is the Gallanex Toolkit Installed ?
    ''' </summary>
    ''' <returns>True or False</returns>

Public ReadOnly Property isToolkitInstalled() As Boolean
        Get
            'Toolkit assembly exists
            If IO.File.Exists(Application.StartupPath & "\Plugins\Gallanex.UI.Impact.v12.dll") = False And IO.File.Exists(Application.StartupPath & "\Plugins\Gallanex.UI.Impact.Tables.v12.dll") = False And IO.File.Exists(Application.StartupPath & "\Plugins\Gallanex.UI.Impact.TablesRuntime.v12.dll") = False Then
                Return False
            End If
            Return True
        End Get
    End Property
    ''' <summary>
    ''' Is the Gallanex Calendar Toolkit Installed ?
    ''' </summary>
    ''' <returns>True or False</returns>

Public ReadOnly Property isCalendarToolkitInstalled() As Boolean
        Get
            'Toolkit assembly exists
            If IO.File.Exists(Application.StartupPath & "\Plugins\Gallanex.UI.Impact.Calendar.v12.dll") = False Then
                Return False
            End If
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Set the View Mode for this Usercontrol using the Conditions
    ''' given by the GallanexEnumorators.EntityViewMode Enumorator
    ''' </summary>
    ''' <value>A(n)GallanexEnumorators.EntityViewModeEnumoratorValue</value>

    Public Property EntityViewMode() As GallanexEnumorators.EntityViewMode
        Get
            Return Me._EntityViewMode
        End Get
        Set(ByVal value As GallanexEnumorators.EntityViewMode)
            Me._EntityViewMode = value
            'Close all docking elements 
            uiPanelDetailsOptions.Closed = True
            uiPanelDetailsTypes.Closed = True

            Select Case value

                Case GallanexEnumorators.EntityViewMode.Reschedule
                    Call PanelStates(True, Me.UiPanelManager1)
                    Me.uiTaskListToolbarExtended.Visible = False

                Case GallanexEnumorators.EntityViewMode.Default
                    Call PanelStates(True, Me.UiPanelManager1)

                Case GallanexEnumorators.EntityViewMode.AllTasksDefault
                    Call PanelStates(True, Me.UiPanelManager1)
                    uiPanelDetailsTypes.Closed = False
                    uiPanelDetailsOptions.Closed = False

            End Select
        End Set
    End Property
    ''' <summary>
    ''' Set the Tab Mode for this Usercontrol using the Conditions
    ''' given by the GallanexEnumorators.EntityTabMode Enumorator
    ''' </summary>
    ''' <value>A(n)GallanexEnumorators.EntityTabModeEnumoratorValue</value>
    Public Property EntityTabMode() As GallanexEnumorators.EntityTabMode
        Get
            Return Me._EntityTabMode
        End Get
        Set(ByVal value As GallanexEnumorators.EntityTabMode)
            Me._EntityTabMode = value
        End Set
    End Property

    Private Property UICommandStyle As Janus.Windows.UI.CommandBars.CommandStyle
        Set(value As Janus.Windows.UI.CommandBars.CommandStyle)
            Me.UiCommandManager1.CommandsStyle = value
        End Set
        Get
            Return Me.UiCommandManager1.CommandsStyle
        End Get
    End Property
    ''' <summary>
    ''' Since this Control is used as an Addin to the Calendar Views it needs to adopt the Layout of these
    ''' </summary>
    ''' <value></value>

    Public Property UIFilterStyle() As Boolean
        Get
            Return Me.UiPanelGroup2.AutoHide
        End Get
        Set(ByVal value As Boolean)
            Me.UiPanelGroup2.AutoHide = value

        End Set
    End Property

    ''' <summary>
    ''' Set the Status Mode for this Usercontrol using the Conditions
    ''' given by the GallanexEnumorators.ActivityStatusMode Enumorator
    ''' </summary>
    ''' <value>A(n)GallanexEnumorators.ActivityStatusMode Value</value>
    Public Property ActivityStatusMode() As GallanexEnumorators.ActivityStatusMode
        Get
            Return Me._ActivityStatusMode
        End Get
        Set(ByVal value As GallanexEnumorators.ActivityStatusMode)
            Me._ActivityStatusMode = value
        End Set
    End Property
    ''' <summary>
    ''' Use this property to filter Tasks for a specified 
    ''' Project as its parent activity
    ''' </summary>
    ''' <value>Parent Entity ID</value>
    Public Property ParentEntityID() As Guid
        Get
            Return Me._ParentEntityID
        End Get
        Set(ByVal value As Guid)
            Me._ParentEntityID = value
        End Set
    End Property
    ''' <summary>
    ''' Use this Property to assign the Activities to a Parent Entity
    ''' or Project
    ''' </summary>
    ''' <value>Name of Parent Entity</value>
    Public Property ParentEntityName() As String
        Get
            Return Me._ParentEntityName
        End Get
        Set(ByVal value As String)
            Me._ParentEntityName = value
        End Set
    End Property
    ''' <summary>
    ''' Use this Property to assign if the Usercontrol should be used
    ''' to manage Activities for the current Contact record
    ''' </summary>
    ''' <value>True|False</value>
    Public Property AttachedtoCurrentContact() As Boolean
        Get
            Return Me._AttachedtoCurrentContact
        End Get
        Set(ByVal value As Boolean)
            Me._AttachedtoCurrentContact = value
        End Set
    End Property
#End Region

#Region "Designer Controls"
    Friend WithEvents UiCommandManager1 As Janus.Windows.UI.CommandBars.UICommandManager
    Friend WithEvents UiPanelManager1 As Janus.Windows.UI.Dock.UIPanelManager
    Friend WithEvents UiPanelGroup2 As Janus.Windows.UI.Dock.UIPanelGroup
    Friend WithEvents uiTaskListToolbarExtended As Janus.Windows.UI.CommandBars.UICommandBar
    Friend WithEvents uiPanelDetailsViewContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents GridEXOptionsDetails As Janus.Windows.GridEX.GridEX
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents UiBtnMoreOptions As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiPanelDetailsTypes As Janus.Windows.UI.Dock.UIPanel
    Friend WithEvents uiPanelDetailsTypesContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Friend WithEvents UiPanelGroup1 As Janus.Windows.UI.Dock.UIPanelGroup
    Friend WithEvents GridEXTypesDetails As Janus.Windows.GridEX.GridEX
    Friend WithEvents mnuOptions_General As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ImgPanels As System.Windows.Forms.ImageList
    Friend WithEvents mnu_Layout_DropDown As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents pnlGridExActivities As System.Windows.Forms.Panel
    Friend WithEvents ACTRefreshMenu As Act.UI.Core.CommandBarControl
    Friend WithEvents mnuOptions3 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuAttachtoUnattach1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuAttachtoUnattach As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents imgMenu As System.Windows.Forms.ImageList
    Friend WithEvents mnuQuery1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuMapIt2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator17 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents REFRESHTASKS1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cboFilterDateRange As System.Windows.Forms.ComboBox
    Friend WithEvents DataColumn114 As DataColumn
#End Region

    Friend Preferences As Preferences_Impact

#Region "Others"
    ''' <summary>
    ''' Toolkit specific UC Activity List
    ''' </summary>
    Private ActivityList As Act.Framework.Activities.ActivityList

    Private _ParentEntityID As Guid
    Friend HostFramework As Act.Framework.ActFramework
    Friend Shared _EntityManagerProject As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Friend Shared _EntityManagerRelation As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Friend Shared _EntityManagerExtended As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _LookupTypes As DataSet
    Private _LookupPriorities As DataSet
    Private _LookupUser As DataSet
    Private _LookupActivityIDs As Guid()
    Friend PreferencesTLP As Preferences_TaskList

    ''' <summary>
    ''' Returns the name of the Custom Table holding the current project definitions.
    ''' </summary>
    ''' <value></value>

    Public ReadOnly Property EntityNameProject() As String
        Get
            If Preferences.GetValue(Me.HostFramework.CurrentDatabase & ".Project.CustomTable.DefaultToCVP") <> "TRUE" Then
                Return Preferences.GetValue(Me.HostFramework.CurrentDatabase & ".ActivityTracking.CustomTable")
            Else

                Dim calendarPreferences As New Preferences_Calendar(GallanexEnumorators.GetPreferencePath + "\" + GallanexEnumorators.GallanexSupportFolder + "Gallanex.Views.Calendar\", HostFramework.SupplementalFileManager.Workgroup.Path.ToString())
                Return Preferences.GetValue(Me.HostFramework.CurrentDatabase & ".ActivityTracking.CustomTable")

            End If



        End Get

    End Property

    ''' <summary>
    ''' Project Custom Table Relation Table
    ''' </summary>
    ''' <value></value>

    Friend Property EntityManagerRelation() As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            If IsNothing(_EntityManagerRelation) Then
                Dim _EntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, ACTData.GALLANEX_RELATION_ENTITY_NAME)
                If Not IsNothing(_EntityDescriptor) Then
                    _EntityManagerRelation = Me.HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(_EntityDescriptor)
                End If

            End If

            Return _EntityManagerRelation
        End Get
        Set(ByVal value As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex))
            _EntityManagerRelation = value
        End Set
    End Property

    Friend Property EntityManagerExtended() As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            If IsNothing(_EntityManagerExtended) Then
                _EntityManagerExtended = CustomSubEntity.GetEntityManager(Me.HostFramework, ACTData.GALLANEX_EXTENDED_ACTIVITY)
            End If
            Return _EntityManagerExtended
        End Get
        Set(ByVal value As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex))
            _EntityManagerExtended = value
        End Set
    End Property
    ''' <summary>
    ''' Project Custom Table Definition
    ''' </summary>
    ''' <value></value>

    Friend Property EntityManagerProject() As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            If IsNothing(_EntityManagerProject) Then
                Dim _EntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, EntityNameProject)
                If Not IsNothing(_EntityDescriptor) Then
                    _EntityManagerProject = Me.HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(_EntityDescriptor)
                End If

            End If

            Return _EntityManagerProject
        End Get
        Set(ByVal value As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex))
            _EntityManagerProject = value
        End Set
    End Property

    Friend ReadOnly Property ColorInListColumnKey() As String
        Get
            If Not IsNothing(EntityManagerExtended) Then
                _ColorInListColumnKey = EntityManagerExtended.ManagedEntity.Name & " " & "ColorInList"

            Else
                _ColorInListColumnKey = String.Empty
            End If

            Return _ColorInListColumnKey
        End Get

    End Property
    Friend ReadOnly Property PositionInListColumnKey() As String
        Get
            If _PositionInListColumnKey = String.Empty Then

                Dim _FieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("PositionInList", EntityManagerExtended)
                If Not IsNothing(_FieldDescriptor) Then
                    _PositionInListColumnKey = CustomSubEntity.GetColumnNameFromDescriptor(_FieldDescriptor)
                Else
                    _PositionInListColumnKey = "PositionInList"
                End If
            End If
            Return _PositionInListColumnKey
        End Get
    End Property
    Friend ReadOnly Property RecordGUIDColumnKey() As String
        Get
            If _RecordGUIDColumnKey = String.Empty AndAlso Not IsNothing(EntityManagerExtended) Then
                _RecordGUIDColumnKey = EntityManagerExtended.ManagedEntity.Name & " " & EntityManagerExtended.ManagedEntity.Name & "ID"
            End If
            Return _RecordGUIDColumnKey
        End Get
    End Property
    Friend Property HourFormat() As Integer
        Get
            Dim n As Integer = 0
            If PreferencesTLP.GetValue("Calendar.HourFormat") <> String.Empty Then
                Try
                    n = Convert.ToInt32(PreferencesTLP.GetValue("Calendar.HourFormat"))
                Catch
                End Try
            End If
            Return n
        End Get
        Set(ByVal value As Integer)
            PreferencesTLP.SetValue("Calendar.HourFormat", value)
        End Set
    End Property
#End Region

End Class
