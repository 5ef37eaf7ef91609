' Written from its caller (Dashboards' frmDashboardDesigner: Edit Query); no folder holds it: the designer opened on a
' dashboard's query over the host's database; DashboardQueryString is the query as the user leaves the designer.
Imports Gallanex.Common.Utilities

Partial Public Class frmReportDesigner

    Public Sub New(ByVal HostFramework As Act.Framework.ActFramework, ByVal PreferencesDashboard As Global.Gallanex.Common.Classes.Preferences_Dashboard, ByVal QueryString As String, ByVal TableName As String)
        InitializeComponent()
        Me.CurrentConnectionString = HostFramework.CurrentACTOLEDB2
        Me.CurrentDatabase = HostFramework.CurrentDatabase
        Me.CurrentUserSecurityRole = Data.GetMyRecordRole(Me.CurrentConnectionString, Me.CurrentDatabase)
        Me.ProductMode = GallanexEnumorators.ProductMode.Act
        Me._DashboardQueryString = QueryString
        Me.QueryBuilder1.SQL = QueryString
        Me.Text = "Query Designer: " & TableName
    End Sub

    ''' <summary>The dashboard's query as it stands in the query builder.</summary>
    Public ReadOnly Property DashboardQueryString() As String
        Get
            Me._DashboardQueryString = Me.QueryBuilder1.SQL
            Return Me._DashboardQueryString
        End Get
    End Property

End Class
