' Holds the task-list control's filter settings, reports which plugin assemblies are installed,
' and reconfigures panels, toolbar and host event subscriptions when the view mode changes. The
' Lookup values, tab mode, status mode and parent entity are stored only in backing fields. The
' relation, extended-activity and project entity managers are created from HostFramework the first
' time they are read and then cached. The grid column-key properties build their names from the
' extended manager. EntityTabMode must be set before EntityViewMode is set to Advanced, because
' the Advanced branch reads EntityTabMode to choose which host event to subscribe to.
Imports System.IO

Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes

Imports Act.Framework.CustomEntities

Imports Janus.Windows.GridEX

Partial Public Class UsrViewTaskList
    Inherits System.Windows.Forms.UserControl

#Region " Imports & Declarations "

#End Region

#Region " Properties "
    ''' <summary>
    ''' Each Lookup property only stores or returns its backing field, so setting one refreshes
    ''' nothing and the start and end dates are not checked against each other.
    ''' </summary>
    Public Property LookupActivityIDs() As Guid()
        Get
            Return _LookupActivityIDs
        End Get
        Set(ByVal Value As Guid())
            _LookupActivityIDs = Value
        End Set
    End Property

    Public Property LookupStartDate() As DateTime
        Get
            Return _LookupStartDate
        End Get
        Set(ByVal Value As DateTime)
            _LookupStartDate = Value
        End Set
    End Property

    Public Property LookupEndDate() As DateTime
        Get
            Return _LookupEndDate
        End Get
        Set(ByVal Value As DateTime)
            _LookupEndDate = Value
        End Set
    End Property

    Public Property LookupTypes() As DataSet
        Get
            Return _LookupTypes
        End Get
        Set(ByVal Value As DataSet)
            _LookupTypes = Value
        End Set
    End Property

    Public Property LookupPriorities() As DataSet
        Get
            Return _LookupPriorities
        End Get
        Set(ByVal Value As DataSet)
            _LookupPriorities = Value
        End Set
    End Property

    Public Property LookupUser() As DataSet
        Get
            Return _LookupUser
        End Get
        Set(ByVal Value As DataSet)
            _LookupUser = Value
        End Set
    End Property

    Public Property LookupShowCleared() As Boolean
        Get
            Return _LookupShowCleared
        End Get
        Set(ByVal Value As Boolean)
            _LookupShowCleared = Value
        End Set
    End Property

    Public Property LookupShowPrivate() As Boolean
        Get
            Return _LookupShowPrivate
        End Get
        Set(ByVal Value As Boolean)
            _LookupShowPrivate = Value
        End Set
    End Property

    Public Property LookupShowOnlyTimeless() As Boolean
        Get
            Return _LookupShowOnlyTimeless
        End Get
        Set(ByVal Value As Boolean)
            _LookupShowOnlyTimeless = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns False only when none of the three plugin DLLs exists in the Plugins folder under the
    ''' startup path. If only the Tables DLL exists, its Not File.Exists term is False, the whole
    ''' And chain is False, and the result is True. Because And does not short-circuit, all three
    ''' files are always checked.
    ''' </summary>
    Public ReadOnly Property isToolkitInstalled() As Boolean
        Get
            If Not File.Exists(Application.StartupPath & "\Plugins\Gallanex.UI.Impact.v4.dll") _
            And Not File.Exists(Application.StartupPath & "\Plugins\Gallanex.UI.Impact.Tables.v4.dll") _
            And Not File.Exists(Application.StartupPath & "\Plugins\Gallanex.UI.Impact.TablesRuntime.v4.dll") Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property

    ''' <summary>
    ''' Checks just one assembly, so this result does not depend on isToolkitInstalled.
    ''' </summary>
    Public ReadOnly Property isCalendarToolkitInstalled() As Boolean
        Get
            If Not File.Exists(Application.StartupPath & "\Plugins\Gallanex.UI.Impact.Calendar.v4.dll") Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property

    Public Property EntityViewMode() As GallanexEnumorators.EntityViewMode
        Get
            Return _EntityViewMode
        End Get
        Set(ByVal Value As GallanexEnumorators.EntityViewMode)
            _EntityViewMode = Value
            ' Both details panels are closed first, so Advanced is the only mode that leaves them
            ' open.
            Me.uiPanelDetailsOptions.Closed = True
            Me.uiPanelDetailsTypes.Closed = True
            ' A new Color is the default empty colour, and Minimal assigns it as the custom
            ' colour.
            Dim cColor As New System.Drawing.Color

            Select Case Value
                Case GallanexEnumorators.EntityViewMode.Modal
                    PanelStates(True, Me.UiPanelManager1)
                    Me.uiTaskListToolbarExtended.Visible = False

                ' Minimal keeps the extended toolbar visible, unlike Modal and InViewLayout, and
                ' resets the command manager to the default scheme and removes the grid panel
                ' border.
                Case GallanexEnumorators.EntityViewMode.Minimal
                    PanelStates(True, Me.UiPanelManager1)
                    Me.UiCommandManager1.Office2007ColorScheme = Janus.Windows.UI.Office2007ColorScheme.Default
                    Me.UiCommandManager1.Office2007CustomColor = cColor
                    Me.pnlGridExActivities.BorderStyle = BorderStyle.None

                Case GallanexEnumorators.EntityViewMode.InViewLayout
                    PanelStates(True, Me.UiPanelManager1)
                    Me.uiTaskListToolbarExtended.Visible = False

                Case GallanexEnumorators.EntityViewMode.Advanced
                    PanelStates(True, Me.UiPanelManager1)
                    Me.uiPanelDetailsOptions.Closed = False
                    Me.uiPanelDetailsTypes.Closed = False
                    ' Each RemoveHandler comes before its AddHandler, so setting Advanced again
                    ' does not subscribe twice, and RemoveHandler on a delegate that is not
                    ' subscribed does nothing. Tab modes not listed here subscribe to no host
                    ' event.
                    Select Case EntityTabMode
                        Case GallanexEnumorators.EntityTabMode.Companies
                            RemoveHandler Me.HostApplication.CurrentCompanyChanged, AddressOf Me.RefreshTaskListDetailsView
                            AddHandler Me.HostApplication.CurrentCompanyChanged, AddressOf Me.RefreshTaskListDetailsView
                        Case GallanexEnumorators.EntityTabMode.People
                            RemoveHandler Me.HostApplication.CurrentContactChanged, AddressOf Me.RefreshTaskListDetailsView
                            AddHandler Me.HostApplication.CurrentContactChanged, AddressOf Me.RefreshTaskListDetailsView
                        Case GallanexEnumorators.EntityTabMode.Groups
                            RemoveHandler Me.HostApplication.CurrentGroupChanged, AddressOf Me.RefreshTaskListDetailsView
                            AddHandler Me.HostApplication.CurrentGroupChanged, AddressOf Me.RefreshTaskListDetailsView
                        Case GallanexEnumorators.EntityTabMode.Opportunities
                            RemoveHandler Me.HostApplication.CurrentOpportunityChanged, AddressOf Me.RefreshTaskListDetailsView
                            AddHandler Me.HostApplication.CurrentOpportunityChanged, AddressOf Me.RefreshTaskListDetailsView
                    End Select

            End Select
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

    ''' <summary>
    ''' Has no backing field and reads and writes UiCommandManager1.CommandsStyle directly.
    ''' </summary>
    Private Property UICommandStyle() As Janus.Windows.UI.CommandBars.CommandStyle
        Get
            Return Me.UiCommandManager1.CommandsStyle
        End Get
        Set(ByVal value As Janus.Windows.UI.CommandBars.CommandStyle)
            Me.UiCommandManager1.CommandsStyle = value
        End Set
    End Property

    ''' <summary>
    ''' True means the filter panel group auto-hides, and the value is read straight back from
    ''' UiPanelGroup2.
    ''' </summary>
    Public Property UIFilterStyle() As Boolean
        Get
            Return Me.UiPanelGroup2.AutoHide
        End Get
        Set(ByVal value As Boolean)
            Me.UiPanelGroup2.AutoHide = value
        End Set
    End Property

    Public Property ActivityStatusMode() As GallanexEnumorators.ActivityStatusMode
        Get
            Return _ActivityStatusMode
        End Get
        Set(ByVal Value As GallanexEnumorators.ActivityStatusMode)
            _ActivityStatusMode = Value
        End Set
    End Property

    ''' <summary>
    ''' Only stored here, so setting it does not reload the task list.
    ''' </summary>
    Public Property ParentEntityID() As Guid
        Get
            Return _ParentEntityID
        End Get
        Set(ByVal Value As Guid)
            _ParentEntityID = Value
        End Set
    End Property

    Public Property ParentEntityName() As String
        Get
            Return _ParentEntityName
        End Get
        Set(ByVal Value As String)
            _ParentEntityName = Value
        End Set
    End Property

    ''' <summary>
    ''' Both branches use the key "&lt;database&gt;.Project.CustomTable", so for a database named
    ''' "Sales" the key is "Sales.Project.CustomTable". The calendar preferences file is used only
    ''' when the DefaultToCVP value equals "TRUE". The value is computed again on every read.
    ''' </summary>
    Public ReadOnly Property EntityNameProject() As String
        Get
            If Not Me.PreferencesTLP.GetValue(Me.HostFramework.CurrentDatabase & ".Project.CustomTable.DefaultToCVP") = "TRUE" Then
                Return Me.PreferencesTLP.GetValue(Me.HostFramework.CurrentDatabase & ".Project.CustomTable")
            Else
                Dim objPref As New Preferences_Calendar(Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Gallanex Impact V4\\" & "Gallanex.Views.Calendar\", Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString)
                Return objPref.GetValue(Me.HostFramework.CurrentDatabase & ".Project.CustomTable")
            End If
        End Get
    End Property

    Friend Property EntityManagerRelation() As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)
        Get
            ' When no descriptor is found, the field stays Nothing and the lookup runs again on
            ' the next read, so callers must handle a Nothing result.
            If Me._EntityManagerRelation Is Nothing Then
                Dim CustomEntityDescriptorActProjectActivity As CustomEntityDescriptor = Gallanex.Common.Classes.CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, Gallanex.Common.Classes.ACTData.GALLANEX_RELATION_ENTITY_NAME)
                If Not CustomEntityDescriptorActProjectActivity Is Nothing Then
                    Me._EntityManagerRelation = Me.HostFramework.CustomEntities.GetSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)(CustomEntityDescriptorActProjectActivity)
                End If
            End If
            Return Me._EntityManagerRelation
        End Get
        Set(ByVal Value As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex))
            Me._EntityManagerRelation = Value
        End Set
    End Property

    Friend Property EntityManagerExtended() As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)
        Get
            ' Unlike the other two managers, this one is obtained through
            ' CustomSubEntity.GetEntityManager rather than a descriptor lookup on the host.
            If Me._EntityManagerExtended Is Nothing Then
                Me._EntityManagerExtended = Gallanex.Common.Classes.CustomSubEntity.GetEntityManager(Me.HostFramework, Gallanex.Common.Classes.ACTData.GALLANEX_EXTENDED_ACTIVITY)
            End If
            Return Me._EntityManagerExtended
        End Get
        Set(ByVal Value As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex))
            Me._EntityManagerExtended = Value
        End Set
    End Property

    Friend Property EntityManagerProject() As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)
        Get
            If Me._EntityManagerProject Is Nothing Then
                ' The entity name comes from EntityNameProject. Once a manager is cached, later
                ' preference changes do not affect it unless the property is set to Nothing.
                Dim CustomEntityDescriptorActProjectActivity As CustomEntityDescriptor = Gallanex.Common.Classes.CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, Me.EntityNameProject)
                If Not CustomEntityDescriptorActProjectActivity Is Nothing Then
                    Me._EntityManagerProject = Me.HostFramework.CustomEntities.GetSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)(CustomEntityDescriptorActProjectActivity)
                End If
            End If
            Return Me._EntityManagerProject
        End Get
        Set(ByVal Value As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex))
            Me._EntityManagerProject = Value
        End Set
    End Property

    ''' <summary>
    ''' This key is rebuilt on every read, unlike the other column keys. For an entity named "Ext"
    ''' it gives "Ext ColorInList", and it is empty when there is no extended manager.
    ''' </summary>
    Friend ReadOnly Property ColorInListColumnKey() As String
        Get
            If Not Me.EntityManagerExtended Is Nothing Then
                Me._ColorInListColumnKey = Me.EntityManagerExtended.ManagedEntity.Name & " ColorInList"
            Else
                Me._ColorInListColumnKey = String.Empty
            End If

            Return Me._ColorInListColumnKey
        End Get
    End Property

    Friend ReadOnly Property PositionInListColumnKey() As String
        Get
            ' In VB, an unset string compared with = to String.Empty counts as equal, so a Nothing
            ' field also triggers the lookup.
            If Me._PositionInListColumnKey = String.Empty Then
                Dim fieldDescriptor As CustomEntityFieldDescriptor = Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByAlias("PositionInList", Me.EntityManagerExtended)
                If Not fieldDescriptor Is Nothing Then
                    Me._PositionInListColumnKey = Gallanex.Common.Classes.CustomSubEntity.GetColumnNameFromDescriptor(fieldDescriptor)
                Else
                    ' When the alias is not found, the literal "PositionInList" is used. That
                    ' fallback is cached, so it is not looked up again after the manager becomes
                    ' available.
                    Me._PositionInListColumnKey = "PositionInList"
                End If
            End If
            Return Me._PositionInListColumnKey
        End Get
    End Property

    Friend ReadOnly Property RecordGUIDColumnKey() As String
        Get
            ' This is computed once, like PositionInListColumnKey. For an entity named "Ext" it
            ' gives "Ext ExtID". Without EntityManagerExtended it stays empty.
            If Me._RecordGUIDColumnKey = String.Empty AndAlso Me.EntityManagerExtended IsNot Nothing Then
                Me._RecordGUIDColumnKey = Me.EntityManagerExtended.ManagedEntity.Name & " " & Me.EntityManagerExtended.ManagedEntity.Name & "ID"
            End If
            Return Me._RecordGUIDColumnKey
        End Get
    End Property

    Friend Property HourFormat() As Integer
        Get
            ' Returns 0 when the preference is empty or cannot be converted. For example, "24"
            ' gives 24, while "abc" raises an exception that is swallowed, leaving 0.
            Dim m_HourFormat As Integer = 0
            If Not Me.PreferencesTLP.GetValue("Calendar.HourFormat") = String.Empty Then
                Try
                    m_HourFormat = Convert.ToInt32(Me.PreferencesTLP.GetValue("Calendar.HourFormat"))
                Catch ex As Exception

                End Try
            End If
            Return m_HourFormat
        End Get
        Set(ByVal value As Integer)
            ' Stores the number as text, which the getter converts back with Convert.ToInt32.
            Me.PreferencesTLP.SetValue("Calendar.HourFormat", CStr(value))
        End Set
    End Property
#End Region

End Class
