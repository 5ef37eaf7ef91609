Imports Act.Framework
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators

''' <summary>
''' The base of the Gallanex dashboard components (charts, lists, pivots and gauges of a table): an ACT!
''' dashboard component that shows a usrDashboardGeneric of its table and style, with its settings kept
''' per component (ComponentID) in a Preferences_Dashboard under the workgroup's Gallanex\Dashboards
''' folder. No folder holds this class; it is written from its callers (the components, their designer
''' CustomTableDesigner, usrDashboardGeneric and frmDashboardDesigner).
''' </summary>
Public Class DashboardBaseGallanex
    Inherits Act.Framework.ComponentModel.Core.Dashboard.BaseComponent

    Private HostFramework As ActFramework
    Private usrDashboard As usrDashboardGeneric
    Private _Preferences As Preferences_Dashboard
    Private _ComponentID As String = String.Empty

    Public Sub New()
        MyBase.New()
        If Act.UI.ActApplication.Instance IsNot Nothing Then HostFramework = Act.UI.ActApplication.Instance.ActFramework
    End Sub

#Region "Properties"
    ''' <summary>The ACT! table the component shows (CONTACT, COMPANY, ..., or ExternalSQL).</summary>
    Public Property TableName As String = String.Empty

    ''' <summary>How the table is shown: chart, pivot, gauge or list.</summary>
    Public Property ComponentStyle As ComponentStyle = ComponentStyle.None

    ''' <summary>The connection and statement of an external SQL source (TableName ExternalSQL).</summary>
    Public Property ConnectionString As String = String.Empty
    Public Property SQLString As String = String.Empty

    ''' <summary>The key of this component's settings; a new one ("Dashboard" and a GUID) when none is set.</summary>
    Public Property ComponentID As String
        Get
            If _ComponentID = String.Empty Then _ComponentID = "Dashboard" & System.Guid.NewGuid.ToString.Replace("-", "")
            Return _ComponentID
        End Get
        Set(ByVal value As String)
            _ComponentID = value
        End Set
    End Property

    Public ReadOnly Property GetACTFramework As ActFramework
        Get
            Return HostFramework
        End Get
    End Property

    Public ReadOnly Property GetusrDashboardGeneric As usrDashboardGeneric
        Get
            Return usrDashboard
        End Get
    End Property

    ''' <summary>The component's settings (read by LoadPreferences).</summary>
    Public ReadOnly Property Preferences As Preferences_Dashboard
        Get
            Return _Preferences
        End Get
    End Property

    Public ReadOnly Property PreferencesDashboard As Preferences_Dashboard
        Get
            Return _Preferences
        End Get
    End Property
#End Region

#Region "Dashboard"
    ''' <summary>Builds the dashboard when the component has a table (the components call it once their table and style are set).</summary>
    Protected Sub InitializeComponent(ByVal bRuntime As Boolean)
        If TableName <> String.Empty Then InitializeDashboard(bRuntime)
    End Sub

    ''' <summary>Reads the settings and puts a new usrDashboardGeneric of the table and style in the component (replacing the one shown).</summary>
    Public Sub InitializeDashboard(ByVal bRuntime As Boolean)
        Try
            If HostFramework Is Nothing OrElse TableName = String.Empty Then Exit Sub
            LoadPreferences()
            If usrDashboard IsNot Nothing Then
                Me.Controls.Remove(usrDashboard)
                usrDashboard.Dispose()
            End If
            usrDashboard = New usrDashboardGeneric(HostFramework, Me)
            usrDashboard.Dock = DockStyle.Fill
            Me.Controls.Add(usrDashboard)
            Select Case ComponentStyle
                Case ComponentStyle.Chart : RefreshChartLayout()
                Case ComponentStyle.Pivot : RefreshPivotLayout()
                Case ComponentStyle.Guage, ComponentStyle.Gauge : RefreshguageLayout()
            End Select
            If ComponentStyle = ComponentStyle.Chart Then Charts.AddDefaultSeries(usrDashboard.ChartControl1, TableName)
            ' A pivot with no saved layout gets the table's default fields in place of its designer's unnamed ones, as the
            ' views' pivot (usrPivotGeneric.LoadLayout) and the dashboard designer give them.
            If ComponentStyle = ComponentStyle.Pivot AndAlso Not IO.File.Exists(_Preferences.PivotConfigurationFilename) Then
                usrDashboard.PivotGridControl1.Fields.Clear()
                Pivot.AddDashboardDefaultSeries(usrDashboard.PivotGridControl1, TableName)
            End If
            RefreshData()
        Catch ex As Exception
            LogError.Write(ex, "DashboardBaseGallanex:InitializeDashboard")
        End Try
    End Sub

    ''' <summary>
    ''' Shows the records the settings name (usrDashboardGeneric's Datatable "comes from a statement executed in the
    ''' dashboardbase"): the designer's query, else the statement of its date range, date field (none chosen: the
    ''' settings' default date field), filter, record managers and cleared-activities option. The statement becomes
    ''' the panel's SQLSelectStatment, which it reads, as its Refresh command does.
    ''' </summary>
    Public Sub RefreshData()
        Try
            If usrDashboard Is Nothing OrElse _Preferences Is Nothing Then Exit Sub
            Dim statement As String = _Preferences.GetValue("QueryString")
            Dim DateField As String = _Preferences.GetValue("Filter.DateRangeField")
            If String.IsNullOrEmpty(DateField) Then DateField = _Preferences.GetValue("Filter.CurrentDateField")
            If String.IsNullOrEmpty(statement) Then statement = Gallanex.Common.Data.SQL.GetDashboardSQLStatement(HostFramework, TableName, String.Empty, _Preferences.GetValue("Filter.CurrentDateRange"), _Preferences.GetValue("Filter.FilterString"), String.Empty, _Preferences.GetValue("Filter.RecordManagers"), DateField, _Preferences.GetValue("Filter.CurrentDateRangeStart"), _Preferences.GetValue("Filter.CurrentDateRangeEnd"), _Preferences.GetValue("ACTIVITY.ShowCleared") = "TRUE")
            usrDashboard.SQLSelectStatment = statement
            ' No record manager ticked gives no statement, which the panel doesn't read: it shows no records.
            If String.IsNullOrEmpty(statement) AndAlso usrDashboard.Datatable IsNot Nothing Then usrDashboard.Datatable = usrDashboard.Datatable.Clone()
            usrDashboard.RefreshData()
        Catch ex As Exception
            LogError.Write(ex, "DashboardBaseGallanex:RefreshData")
        End Try
    End Sub

    ''' <summary>Opens this component's settings (workgroup\Gallanex\Dashboards\, the current database, the table and ComponentID).</summary>
    Public Function LoadPreferences() As Boolean
        Try
            If HostFramework Is Nothing Then Return False
            _Preferences = New Preferences_Dashboard(HostFramework, HostFramework.SupplementalFileManager.Workgroup.Path.ToString() & "\Gallanex\Dashboards\", HostFramework.CurrentDatabase, TableName, ComponentID)
            Return True
        Catch ex As Exception
            LogError.Write(ex, "DashboardBaseGallanex:LoadPreferences")
            Return False
        End Try
    End Function

    ''' <summary>Writes the component's settings: the style and the external SQL source.</summary>
    Public Sub SavePreferences()
        Try
            If _Preferences Is Nothing Then LoadPreferences()
            If _Preferences Is Nothing Then Exit Sub
            _Preferences.SetValue("ComponentStyle", CInt(ComponentStyle).ToString)
            _Preferences.SetValue("ExternalSQL.SQLString", SQLString)
            _Preferences.SetValue("ExternalSQL.ConnectionString", ConnectionString)
        Catch ex As Exception
            LogError.Write(ex, "DashboardBaseGallanex:SavePreferences")
        End Try
    End Sub

    ''' <summary>Reloads the shown chart, pivot or gauge from its saved layout file.</summary>
    Public Sub RefreshChartLayout()
        If usrDashboard IsNot Nothing AndAlso _Preferences IsNot Nothing Then usrDashboard.LoadChartLayoutFromFile(_Preferences.ChartConfigurationFilename)
    End Sub

    Public Sub RefreshPivotLayout()
        If usrDashboard IsNot Nothing AndAlso _Preferences IsNot Nothing Then usrDashboard.LoadPivotLayoutFromFile(_Preferences.PivotConfigurationFilename)
    End Sub

    Public Sub RefreshguageLayout()
        If usrDashboard IsNot Nothing AndAlso _Preferences IsNot Nothing Then usrDashboard.LoadGuageLayoutFromFile(_Preferences.GuageConfigurationFilename)
    End Sub
#End Region

#Region "Security"
    ''' <summary>
    ''' The security role of a role name, a Reporting.Data.SecurityRoles value (as the report security
    ''' roles read them). Declared as an Enum: Reporting's references are built after this part's. A role not set
    ''' (a new dashboard's settings) is AllUsers, as a role not set allows everyone.
    ''' </summary>
    Public Shared Function GetSecurityRole(ByVal RoleName As String) As [Enum]
        If String.IsNullOrEmpty(RoleName) Then Return Gallanex.Common.Reporting.Data.SecurityRoles.AllUsers
        Return Gallanex.Common.Reporting.Data.GetSecurityRole(RoleName)
    End Function

    ''' <summary>
    ''' What a user of this role may do with the dashboard, by the roles the designer stored
    ''' (Security.Design, Security.Edit): design it, filter it, or only view it. A role not set in the
    ''' settings allows everyone.
    ''' </summary>
    Public Shared Function DesignModeDashboard(ByVal Preferences As Preferences_Dashboard, ByVal RoleName As String) As GallanexEnumorators.DesignModeDashboard
        Dim role As Integer = Convert.ToInt32(GetSecurityRole(RoleName))
        If Allows(Preferences, "Security.Design", role) Then Return GallanexEnumorators.DesignModeDashboard.DashboardDesigner
        If Allows(Preferences, "Security.Edit", role) Then Return GallanexEnumorators.DesignModeDashboard.FilterDashboard
        Return GallanexEnumorators.DesignModeDashboard.Normal
    End Function

    Private Shared Function Allows(ByVal Preferences As Preferences_Dashboard, ByVal Name As String, ByVal Role As Integer) As Boolean
        Dim stored As String = If(Preferences Is Nothing, String.Empty, Preferences.GetValue(Name))
        If String.IsNullOrEmpty(stored) Then Return True
        Return Role >= Convert.ToInt32(GetSecurityRole(stored))
    End Function
#End Region

End Class
