' A dashboard user control shows one DevExpress chart per panel, and the panel name picks both the
' saved layout file and the preference keys that hold its query. The constructor loads any saved
' chart layout, and the design button reopens it in the chart wizard and saves it back.
' ShowDesigner edits the three query parts (select, where and table name) and writes them to
' preferences. RefreshData runs the query through the host framework, puts the result into the
' held DataSet under the table name and binds the chart to it. Assigning chartDataSet also
' triggers a refresh.
Imports DevExpress.XtraPivotGrid
Imports System.ComponentModel
Imports DevExpress.XtraCharts
Imports DevExpress.XtraCharts.Wizard
Imports DevExpress.XtraCharts.Native
Imports System.IO
Imports DevExpress.XtraPivotGrid.Localization
Imports DevExpress.XtraPivotGrid.Customization
Imports Gallanex.Common
Imports Gallanex.Common.Utilities


Public Class usr6by6

End Class

Public Class usrChartControl
    ''' <summary>
    ''' Built once in the constructor from the shared preference folder and the panel name, then
    ''' reused when the wizard saves the layout.
    ''' </summary>
    Dim LayoutFilename As String = String.Empty
    Private _chartDataSet As System.Data.DataSet
    Private HostFramework As Act.Framework.ActFramework
    Private PreferencesEntity As Gallanex.Common.Classes.Preferences_View
    ''' <summary>
    ''' Picks the preference key suffix: "Panel2" to "Panel6" map to suffixes 2 to 6, and any other
    ''' name falls back to suffix 2.
    ''' </summary>
    Private panelName As String


    Friend Property chartDataSet() As System.Data.DataSet
        Get
            Return _chartDataSet
        End Get
        Set(ByVal value As System.Data.DataSet)
            _chartDataSet = value
            ' Setting the DataSet runs a refresh at once, so the new set gets the current query's
            ' table added and the chart is rebound.
            RefreshData()
        End Set
    End Property

    '-----------------------------------------------------FROM/WHERE_Properties----------------------------------------------------------
    Friend Property SQLSelectStatment() As String
        Get
            ' For example, "Panel4" reads EntityDashboardSQLStatment4, while "Panel1" or "Panel7"
            ' reads EntityDashboardSQLStatment2 and so shares its query with "Panel2".
            Select Case panelName
                Case "Panel2"
                    Return PreferencesEntity.GetValue("DashBoardMode.EntityDashboardSQLStatment2")
                Case "Panel3"
                    Return PreferencesEntity.GetValue("DashBoardMode.EntityDashboardSQLStatment3")
                Case "Panel4"
                    Return PreferencesEntity.GetValue("DashBoardMode.EntityDashboardSQLStatment4")
                Case "Panel5"
                    Return PreferencesEntity.GetValue("DashBoardMode.EntityDashboardSQLStatment5")
                Case "Panel6"
                    Return PreferencesEntity.GetValue("DashBoardMode.EntityDashboardSQLStatment6")
                Case Else
                    Return PreferencesEntity.GetValue("DashBoardMode.EntityDashboardSQLStatment2")
            End Select
        End Get
        Set(ByVal value As String)
            Select Case panelName
                Case "Panel2"
                    PreferencesEntity.SetValue("DashBoardMode.EntityDashboardSQLStatment2", value)
                Case "Panel3"
                    PreferencesEntity.SetValue("DashBoardMode.EntityDashboardSQLStatment3", value)
                Case "Panel4"
                    PreferencesEntity.SetValue("DashBoardMode.EntityDashboardSQLStatment4", value)
                Case "Panel5"
                    PreferencesEntity.SetValue("DashBoardMode.EntityDashboardSQLStatment5", value)
                Case "Panel6"
                    PreferencesEntity.SetValue("DashBoardMode.EntityDashboardSQLStatment6", value)
                Case Else
                    PreferencesEntity.SetValue("DashBoardMode.EntityDashboardSQLStatment2", value)
            End Select
        End Set
    End Property
    ''' <summary>
    ''' Uses the same panel-to-suffix mapping as the select statement. RefreshData appends this text
    ''' after the select with one space between them.
    ''' </summary>
    Friend Property SQLSelectWhereClause() As String
        Get
            Select Case panelName
                Case "Panel2"
                    Return PreferencesEntity.GetValue("DashBoardMode.EntityDashboardSQLWhere2")
                Case "Panel3"
                    Return PreferencesEntity.GetValue("DashBoardMode.EntityDashboardSQLWhere3")
                Case "Panel4"
                    Return PreferencesEntity.GetValue("DashBoardMode.EntityDashboardSQLWhere4")
                Case "Panel5"
                    Return PreferencesEntity.GetValue("DashBoardMode.EntityDashboardSQLWhere5")
                Case "Panel6"
                    Return PreferencesEntity.GetValue("DashBoardMode.EntityDashboardSQLWhere6")
                Case Else
                    Return PreferencesEntity.GetValue("DashBoardMode.EntityDashboardSQLWhere2")
            End Select
        End Get
        Set(ByVal value As String)
            Select Case panelName
                Case "Panel2"
                    PreferencesEntity.SetValue("DashBoardMode.EntityDashboardSQLWhere2", value)
                Case "Panel3"
                    PreferencesEntity.SetValue("DashBoardMode.EntityDashboardSQLWhere3", value)
                Case "Panel4"
                    PreferencesEntity.SetValue("DashBoardMode.EntityDashboardSQLWhere4", value)
                Case "Panel5"
                    PreferencesEntity.SetValue("DashBoardMode.EntityDashboardSQLWhere5", value)
                Case "Panel6"
                    PreferencesEntity.SetValue("DashBoardMode.EntityDashboardSQLWhere6", value)
                Case Else
                    PreferencesEntity.SetValue("DashBoardMode.EntityDashboardSQLWhere2", value)
            End Select
        End Set
    End Property
    ''' <summary>
    ''' This value names the DataTable inside the DataSet and is also the name used to find and
    ''' remove the previous copy before reloading.
    ''' </summary>
    Friend Property SQLSelectTableName() As String
        Get
            Select Case panelName
                Case "Panel2"
                    Return PreferencesEntity.GetValue("DashBoardMode.EntityDashboardSQLTable2")
                Case "Panel3"
                    Return PreferencesEntity.GetValue("DashBoardMode.EntityDashboardSQLTable3")
                Case "Panel4"
                    Return PreferencesEntity.GetValue("DashBoardMode.EntityDashboardSQLTable4")
                Case "Panel5"
                    Return PreferencesEntity.GetValue("DashBoardMode.EntityDashboardSQLTable5")
                Case "Panel6"
                    Return PreferencesEntity.GetValue("DashBoardMode.EntityDashboardSQLTable6")
                Case Else
                    Return PreferencesEntity.GetValue("DashBoardMode.EntityDashboardSQLTable2")
            End Select
        End Get
        Set(ByVal value As String)
            Select Case panelName
                Case "Panel2"
                    PreferencesEntity.SetValue("DashBoardMode.EntityDashboardSQLTable2", value)
                Case "Panel3"
                    PreferencesEntity.SetValue("DashBoardMode.EntityDashboardSQLTable3", value)
                Case "Panel4"
                    PreferencesEntity.SetValue("DashBoardMode.EntityDashboardSQLTable4", value)
                Case "Panel5"
                    PreferencesEntity.SetValue("DashBoardMode.EntityDashboardSQLTable5", value)
                Case "Panel6"
                    PreferencesEntity.SetValue("DashBoardMode.EntityDashboardSQLTable6", value)
                Case Else
                    PreferencesEntity.SetValue("DashBoardMode.EntityDashboardSQLTable2", value)
            End Select
        End Set
    End Property
    '---------------------------------------------------------------------------------------------------------------------------------

    Public Sub New(ByVal HostFramework As Act.Framework.ActFramework, ByVal PreferencesEntity As Gallanex.Common.Classes.Preferences_View, ByVal panelName As String)
        MyBase.New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.HostFramework = HostFramework
        Me.PreferencesEntity = PreferencesEntity
        Me.panelName = panelName
        ' The path is joined with no separator added. For example, a folder value ending in a
        ' separator plus "Panel3" gives "...Panel3.chart" inside that folder.
        LayoutFilename = Me.PreferencesEntity.PreferenceFolderShared & panelName & ".chart"
        ' With no saved file, the chart keeps the layout set up by InitializeComponent.
        If IO.File.Exists(LayoutFilename) = True Then
            ChartControl1.LoadFromFile(LayoutFilename)
        End If

    End Sub

    Private Sub uiBtnChartOpenDesign_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnChartOpenDesign.Click
        Try
            Dim Wizard As New ChartWizard(ChartControl1)
            Wizard.ShowDialog()
            ' The layout is saved after the wizard closes, however it was closed, so the next
            ' control built for this panel reloads it.
            ChartControl1.SaveToFile(LayoutFilename)
        Catch ex As Exception
            ' Errors are logged and swallowed, so a failed open or save leaves the control usable.
            LogError.Write(ex, "OpenWizard")
        End Try
    End Sub

    Friend Function RefreshData() As Boolean
        Try
            ' With an empty select statement no query runs, but the existing DataSet is still
            ' rebound below.
            If SQLSelectStatment <> String.Empty Then
                ' The old table of the same name is removed first because DataTableCollection.Add
                ' throws on a duplicate name. Looking up a missing name returns Nothing, so the
                ' first load skips the removal.
                If chartDataSet IsNot Nothing AndAlso chartDataSet.Tables.Item(SQLSelectTableName) IsNot Nothing Then
                    chartDataSet.Tables.Remove(SQLSelectTableName)
                End If
                Dim dt As System.Data.DataTable = Nothing
                ' The query text is the select, a space, then the where clause. For example,
                ' "SELECT * FROM T" and "WHERE A=1" give "SELECT * FROM T WHERE A=1". An empty
                ' where clause leaves only a trailing space.
                dt = Data.SQL.getSQLDataTable(HostFramework, GallanexEnumorators.EntityDataMode.RunTime, SQLSelectStatment & " " & SQLSelectWhereClause, SQLSelectTableName)
                ' The backing field is assigned directly, because going through the property
                ' setter would call RefreshData again from inside itself.
                If chartDataSet Is Nothing Then _chartDataSet = New System.Data.DataSet
                chartDataSet.Tables.Add(dt)
            End If
            ' The binding is set on every call, so the chart follows whatever the DataSet holds,
            ' or gets Nothing if no query has ever run.
            ChartControl1.DataSource = chartDataSet
        Catch ex As Exception
            ' Any query or binding failure is logged and not passed on to the caller.
            LogError.Write(ex, "usrChartControl:RefreshData")
        End Try
    End Function

    Friend Function ShowDesigner() As Boolean
        Try
            ' The dialog starts with the current preference values for this panel.
            Using frm As New Gallanex.Common.Dashboards.v4.frmDashboardDesignerChartControl(HostFramework, SQLSelectStatment, SQLSelectWhereClause, SQLSelectTableName)
            ' The three parts are written back through the property setters, and so into
            ' preferences, only when the dialog returns OK. Data is not reloaded here, so the
            ' chart shows the old data until RefreshData runs.
            If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                SQLSelectStatment = frm.SQLSelectStatment
                SQLSelectWhereClause = frm.SQLSelectWhereClause
                SQLSelectTableName = frm.SQLSelectTableName
            End If
            End Using
            ' Returns True whether the dialog was accepted or cancelled. False comes only after a
            ' logged exception.
            Return True
        Catch ex As Exception
            LogError.Write(ex, "ShowDesigner")
        End Try
        Return False
    End Function

End Class
