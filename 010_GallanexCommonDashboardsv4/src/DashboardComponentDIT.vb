' Hosts a custom-table list view (usrViewGeneric) inside an Act dashboard component and keeps its
' display flags in per-component preferences. Setting EntityName or ComponentID runs
' InitializeComponent, which calls InitializeDashboard to load preferences and build the view once
' the entity is known. A missing entity gets a red label instead of a view. When the framework
' component changes, its Connected and Display events are wired to OnRefreshData and OnDisplay,
' and the old view is disposed so that a new one can be built. The dashboard's filter button opens
' the view's filter dialog and copies the resulting filter text back onto the component.
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Views

Imports Act.Framework.ComponentModel.Core.Dashboard
Imports Act.Framework
Imports Act.Shared.ComponentModel

<CustomDashboardComponent(True), LayoutToolboxItemFriendlyName(), _
ToolboxBitmap(GetType(DashboardComponentDITPivotGrid), "imgListView.png"), _
System.ComponentModel.Designer(GetType(CustomTableDesigner))> _
Public Class DashboardComponentDIT
    Inherits BaseComponent


    ''' <summary>
    ''' This is read from the application singleton during field initialization, so it is already
    ''' set when the constructor reads its framework.
    ''' </summary>
    Private HostApplication As Act.UI.ActApplication = Act.UI.ActApplication.Instance
    Private HostFramework As ACTFramework

    ''' <summary>
    ''' The hosted list view stays Nothing until InitializeDashboard finds the entity. It is reset
    ''' to Nothing when the framework component changes or goes away, so the next initialization
    ''' builds a fresh one.
    ''' </summary>
    Private usrViewSubGenericDashBoard As Views.usrViewGeneric
    Dim UserControlTest As UserControl

    Dim Preferences As Preferences_Impact
    Dim PreferencesEntity As Preferences_View


#Region " Extra Dashboard Preperty "
    'External Properties
    Private _EntityName As String = String.Empty
    Private _EntityDashboardMode As GallanexEnums.EntityDashboardMode = 0
    ''' <summary>
    ''' The display flags are kept as strings and written to preferences in upper case, so "FALSE"
    ''' stays the default until stored values replace it.
    ''' </summary>
    Private _ShowToolbar As String = "FALSE"
    Private _ShowQuery As String = "FALSE"
    Private _ShowPanels As String = "FALSE"

    Private _ShowTotalRow As String = "FALSE"

    ''' <summary>
    ''' This stays empty until it is assigned. LoadPreferences generates an ID if it is still empty,
    ''' and both preference locations are keyed by it.
    ''' </summary>
    Private _ComponentID As String = String.Empty

    Public ReadOnly Property GetACTFramework() As ACTFramework
        Get
            Return HostFramework
        End Get
    End Property

    Public Property EntityName() As String
        Get
            Return _EntityName
        End Get
        Set(ByVal value As String)
            ' Assigning the entity rebuilds the dashboard. While ComponentID is still empty no
            ' preferences are loaded, and a view is created only if none exists yet.
            _EntityName = value

            InitializeComponent()
        End Set
    End Property

    Public Property EntityDashboardMode() As GallanexEnums.EntityDashboardMode
        Get
            Return _EntityDashboardMode
        End Get
        Set(ByVal value As GallanexEnums.EntityDashboardMode)
            _EntityDashboardMode = value

        End Set
    End Property

    Public Property ShowToolbar() As String
        Get
            Return _ShowToolbar
        End Get
        Set(ByVal value As String)
            _ShowToolbar = value
        End Set
    End Property

    Public Property ShowQuery() As String
        Get
            Return _ShowQuery
        End Get
        Set(ByVal value As String)
            _ShowQuery = value
        End Set
    End Property
    Public Property ShowPanels() As String
        Get
            Return _ShowPanels
        End Get
        Set(ByVal value As String)
            _ShowPanels = value
        End Set
    End Property

    Public Property ShowTotalRow() As String
        Get
            Return _ShowTotalRow
        End Get
        Set(ByVal value As String)
            _ShowTotalRow = value
        End Set
    End Property

    Public Property ComponentID() As String
        Get
            Return _ComponentID
        End Get
        Set(ByVal Value As String)
            _ComponentID = Value

            ' Preferences load before initialization so that Preferences exists when
            ' InitializeDashboard passes it to a new view. InitializeDashboard then loads them
            ' again because ComponentID is now non-empty.
            LoadPreferences()
            InitializeComponent()
        End Set
    End Property

#End Region


    Sub New()
        MyBase.New()

        ' Taken from the host application. InitializeComponent below then runs with an empty
        ' EntityName and ComponentID, so no view or preferences are created yet.
        HostFramework = HostApplication.ActFramework

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Try
            Me.BorderStyle = Windows.Forms.BorderStyle.FixedSingle
            ' OnFrameworkDashboardComponentChanged subscribes this handler again, but it removes
            ' it first, so it is attached only once.
            AddHandler Me.FilterClick, AddressOf mybase_FilterClick
        Catch ex As System.Exception
            LogError.Write(ex, "DashboardComponentDIT:New")
        End Try

    End Sub

    '3. LoadPreferences
    Friend Sub LoadPreferences()
        Try

            ' Assigning ComponentID re-enters its setter, which loads preferences and initializes
            ' the dashboard before this call continues with the new ID. For example, a GUID's
            ' 36-character text minus its four hyphens leaves 32 hex digits, giving
            ' "DashboardList" followed by 32 characters.
            If ComponentID = String.Empty Then
                ComponentID = "DashboardList" & System.Guid.NewGuid.ToString.Replace("-", "")
            End If

            ' Each instance gets its own preferences location, keyed by ComponentID under the
            ' workgroup's Gallanex\Toolkit folder.
            Preferences = New Preferences_Impact(HostApplication.ActFramework.SupplementalFileManager.Workgroup.Path.ToString() & _
            "\Gallanex\Toolkit\" & Me.ComponentID, HostFramework.SupplementalFileManager.Workgroup.Path.ToString())


            Dim strWorkPath As String = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) + "\Gallanex Impact V4\\" + "Gallanex.UI.Toolkit\"

            ' The view preferences combine a folder under My Documents, the workgroup path, the
            ' current database, the entity name and the component ID.
            PreferencesEntity = New Preferences_View(strWorkPath, _
                                            HostApplication.ActFramework.SupplementalFileManager.Workgroup.Path.ToString(), _
                                              HostApplication.ActFramework.CurrentDatabase, _
                                              EntityName, True, ComponentID)

            ' An empty stored mode marks a first run. The current property values are written as
            ' defaults, so the reads below return them instead of empty strings.
            If PreferencesEntity.GetValue("DashBoardMode.EntityDashboardMode") = String.Empty Then
                PreferencesEntity.SetValue("DashBoardMode.EntityDashboardMode", EntityDashboardMode)
                PreferencesEntity.SetValue("DashBoardMode.ShowToolbar", ShowToolbar.ToString().ToUpper())
                PreferencesEntity.SetValue("DashBoardMode.ShowQuery", ShowQuery.ToString().ToUpper())
                PreferencesEntity.SetValue("DashBoardMode.ShowPanels", ShowPanels.ToString().ToUpper())
                PreferencesEntity.SetValue("DashBoardMode.ShowTotalRow", ShowTotalRow.ToString().ToUpper())
            End If

            ' Stored values override the properties. The mode is converted back with CInt; a
            ' non-numeric value throws and is logged, which leaves the later flags unchanged.
            EntityDashboardMode = CInt(PreferencesEntity.GetValue("DashBoardMode.EntityDashboardMode"))
            ShowToolbar = PreferencesEntity.GetValue("DashBoardMode.ShowToolbar")
            ShowQuery = PreferencesEntity.GetValue("DashBoardMode.ShowQuery")
            ShowPanels = PreferencesEntity.GetValue("DashBoardMode.ShowPanels")
            ShowTotalRow = PreferencesEntity.GetValue("DashBoardMode.ShowTotalRow")

        Catch ex As System.Exception
            LogError.Write(ex, "DashboardComponentDIT:LoadPreferences")
        End Try
    End Sub

    '7. SavePreferences
    Friend Sub SavePreferences()
        Try
            ' This needs the PreferencesEntity created by LoadPreferences. The flags are
            ' upper-cased to match the format LoadPreferences seeds.
            PreferencesEntity.SetValue("DashBoardMode.EntityDashboardMode", EntityDashboardMode)
            PreferencesEntity.SetValue("DashBoardMode.ShowToolbar", ShowToolbar.ToString().ToUpper())
            PreferencesEntity.SetValue("DashBoardMode.ShowQuery", ShowQuery.ToString().ToUpper())
            PreferencesEntity.SetValue("DashBoardMode.ShowPanels", ShowPanels.ToString().ToUpper())
            PreferencesEntity.SetValue("DashBoardMode.ShowTotalRow", ShowTotalRow.ToString().ToUpper())

            ' The view reloads its own preferences so that it picks up the values just written.
            If Not usrViewSubGenericDashBoard Is Nothing Then
                usrViewSubGenericDashBoard.LoadPreferences()
            End If

        Catch ex As System.Exception
            LogError.Write(ex, "DashboardComponentDIT:SavePreferences")
        End Try
    End Sub
    Private Sub mybase_FilterClick(ByVal sender As Object, ByVal e As FilterEventArgs)
        Try
            ' Only an OK result from the view's filter dialog updates the dashboard's filter text;
            ' cancelling keeps the old text.
            If usrViewSubGenericDashBoard.OpenDashboardFilters = Windows.Forms.DialogResult.OK Then
                Me.FilterText = usrViewSubGenericDashBoard.FilterText
            End If

        Catch ex As System.Exception
            LogError.Write(ex, "DashboardComponentDIT:mybase_FilterClick")
        End Try
    End Sub


    Public Shared Overloads ReadOnly Property LayoutToolboxFriendlyName() As String
        Get
            Return "Custom Tables - List View"
        End Get
    End Property

    Protected Overrides Sub OnFrameworkDashboardComponentChanging(ByVal oldFrameworkDashboardComponent As Act.Framework.ComponentModel.Core.Dashboard.ActFrameworkDashboardComponent, ByVal newFrameworkDashboardComponent As Act.Framework.ComponentModel.Core.Dashboard.ActFrameworkDashboardComponent)
        ' This runs before the component is swapped. The old component's handlers are detached and
        ' the view is disposed and cleared, so InitializeDashboard builds a new view for the
        ' incoming component.
        MyBase.OnFrameworkDashboardComponentChanging(oldFrameworkDashboardComponent, newFrameworkDashboardComponent)

        Try
            If Not oldFrameworkDashboardComponent Is Nothing Then
                RemoveHandler oldFrameworkDashboardComponent.Connected, AddressOf Me.OnRefreshData
                RemoveHandler oldFrameworkDashboardComponent.Display, AddressOf Me.OnDisplay
                RemoveHandler MyBase.FilterClick, AddressOf Me.mybase_FilterClick
                usrViewSubGenericDashBoard.Dispose()
                usrViewSubGenericDashBoard = Nothing
            End If

        Catch ex As System.Exception
            LogError.Write(ex, "DashboardComponentDIT:OnFrameworkDashboardComponentChanging")
        End Try

    End Sub
    Protected Overrides Sub OnFrameworkDashboardComponentChanged(ByVal frameworkDashboardComponent As Act.Framework.ComponentModel.Core.Dashboard.ActFrameworkDashboardComponent)
        MyBase.OnFrameworkDashboardComponentChanged(frameworkDashboardComponent)

        Try

            If Not frameworkDashboardComponent Is Nothing Then
                AddHandler frameworkDashboardComponent.Connected, AddressOf Me.OnRefreshData
                AddHandler frameworkDashboardComponent.Display, AddressOf Me.OnDisplay
                ' Removing the handler before adding it keeps a single FilterClick subscription,
                ' since the constructor or an earlier change may already have added it.
                RemoveHandler MyBase.FilterClick, AddressOf Me.mybase_FilterClick
                AddHandler MyBase.FilterClick, AddressOf Me.mybase_FilterClick

                ' This rebuilds the view, which was cleared when the old component was detached.
                InitializeDashboard()

            Else
                ' With no component left, the filter handler and the view are released.
                RemoveHandler MyBase.FilterClick, AddressOf Me.mybase_FilterClick
                If Not usrViewSubGenericDashBoard Is Nothing Then
                    usrViewSubGenericDashBoard.Dispose()
                    usrViewSubGenericDashBoard = Nothing
                End If
            End If


        Catch ex As System.Exception
            LogError.Write(ex, "DashboardComponentDIT:OnFrameworkDashboardComponentChanged")
        End Try


    End Sub
    Protected Overridable Sub OnRefreshData()
        Try

            ' Connected triggers this refresh, which runs when there is no framework or the user
            ' is logged on. The filter text is copied after the list reloads.
            If Me.FrameworkComponent.Framework Is Nothing OrElse Me.FrameworkComponent.Framework.IsLoggedOn Then
                If Not Me.HostApplication Is Nothing Then
                    Me.usrViewSubGenericDashBoard.RefreshList(True)
                    Me.FilterText = usrViewSubGenericDashBoard.FilterText
                End If
            End If

        Catch ex As System.Exception
            LogError.Write(ex, "DashboardComponentDIT:OnRefreshData")
        End Try
    End Sub
    Protected Overridable Sub OnDisplay()
        Try

            ' The built-in filter bar is hidden. Filtering goes through the filter button, which
            ' is shown only when a view exists whose dialog it can open.
            Me.FilterBarLocation = Act.Framework.ComponentModel.Core.Dashboard.FilterBarPlacement.None

            If Not usrViewSubGenericDashBoard Is Nothing Then
                Me.FilterText = usrViewSubGenericDashBoard.FilterText
                Me.ShowFilterButton = True
            Else
                Me.FilterText = String.Empty
                Me.ShowFilterButton = False
            End If

            Me.ShowHeader = True
            Me.Header = "Custom table : " & Me.EntityName
            ' The footer is hidden, so its text does not appear.
            Me.ShowFooter = False
            Me.Footer = "Dashboard Chart Footer text"

        Catch ex As System.Exception
            LogError.Write(ex, "DashboardComponentDIT:OnDisplay")
        End Try
    End Sub


    Private Sub InitializeComponent()

        Me.SuspendLayout()

        '   Static datasource object
        InitializeDashboard()

        Me.ResumeLayout(False)

    End Sub

    Private Sub InitializeDashboard()

        If Me.HostApplication Is Nothing Then
            Me.usrViewSubGenericDashBoard.Dispose()
            Exit Sub
        End If

        Try


            ' Preferences load on every initialization once an ID exists, so the view constructor
            ' receives the current Preferences.
            If Not Me.ComponentID = String.Empty Then
                LoadPreferences()
            End If

            ' The two empty branches keep an existing view as it is, and build nothing until an
            ' entity name is set.
            If Not Me.usrViewSubGenericDashBoard Is Nothing Then
            ElseIf Me.EntityName = String.Empty Then
            Else

                ' A missing entity manager means the custom table is unknown, so a message label
                ' is shown in place of a view.
                If CustomSubEntity.GetEntityManager(Me.HostFramework, Me.EntityName) Is Nothing Then

                    ' The name check stops repeated initializations from stacking duplicate
                    ' labels.
                    If Not Me.Controls.ContainsKey("lblEntityNotFound") Then
                        Dim lbl As New Windows.Forms.Label
                        lbl.Name = "lblEntityNotFound"
                        lbl.Text = "usrViewGeneric:New: Custom table " & Me.EntityName & " was not found."
                        lbl.Font = New Drawing.Font("Microsoft Sans Serif", 14)
                        lbl.ForeColor = Drawing.Color.DarkRed
                        lbl.BackColor = Drawing.Color.Transparent
                        Me.Controls.Add(lbl)

                        lbl.Dock = Windows.Forms.DockStyle.Top
                    End If

                Else


                    Dim EnableHistory As Boolean = False

                    Me.usrViewSubGenericDashBoard = New usrViewGeneric(Me.HostApplication, _
                                                        Me.HostFramework, _
                                                        GallanexEnumorators.EntityViewMode.DashBoard, _
                                                        GallanexEnumorators.EntityTabMode.None, _
                                                        GallanexEnumorators.HostApplicationType.AccelaView, _
                                                        ACTData.ACTTableName.CustomTable, _
                                                        Me.EntityName, _
                                                        Preferences, _
                                                        True, String.Empty, String.Empty, _
                                                        Me.ComponentID)


                    ' Filling the component and bringing the view to the front keeps it above any
                    ' label docked earlier.
                    Me.Controls.Add(Me.usrViewSubGenericDashBoard)
                    Me.usrViewSubGenericDashBoard.Dock = Windows.Forms.DockStyle.Fill
                    Me.usrViewSubGenericDashBoard.BringToFront()


                End If

            End If

        Catch ex As System.Exception
            LogError.Write(ex, "DashboardComponentDIT:InitializeDashboard")
        End Try
    End Sub



End Class
