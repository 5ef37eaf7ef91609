Imports System.Windows.Forms
Imports Xunit
Imports Gallanex.Common.Dashboards
Imports Gallanex.Common.Utilities
Imports DevExpress.XtraCharts
Imports Janus.Windows.GridEX
Imports Gallanex.Common.GridEx

''' <summary>
''' The dashboard designer's refresh in the order of the designer's Load: components placed as the host's dashboard view
''' places them (as in ListDashboardTests), their designer opened by the administrator's double click.
''' </summary>
Public Class DashboardDesignerRefreshTests

    ''' <summary>
    ''' Pivot - Activity, no layout saved: after the designer's Load, with All Dates and all record managers, its pivot shows
    ''' its default fields with the count of each organizer's open activities, and its field list the records' columns
    ''' (the refresh gave it its records before the Load's check for a pivot without data, which then added no fields).
    ''' </summary>
    <Fact>
    Public Sub NewPivotShowsItsDefaultFieldsInTheDesigner()
        Dim Shown As String() = Design("Pivot - Activity", "PivotGridControl1", {"mnuSelectAll"},
                                       Function(F)
                                           Dim Cells As DataGridView = CType(Host.Find(Host.Find(F, "pnlPivotControl"), "cells"), DataGridView)
                                           Dim Fields As String = "Field list: " & (CType(Host.Find(F, "GridEX1PivotFields"), GridEX).RowCount > 0).ToString()
                                           Return CType(Cells.DataSource, DataTable).Rows.Cast(Of DataRow)().Select(Function(R) R("Organizer").ToString() & ":" & R("Grand Total").ToString()).Concat({Fields})
                                       End Function, Nothing)
        Assert.Equal({"Alex Reed:1", "Dana Moss:1", "Sam Ortiz:1", "Grand Total:3", "Field list: True"}, Shown)
    End Sub

    ''' <summary>
    ''' Chart - Activity's designer, made as the component's double click makes it: its hidden grid, which the date field
    ''' and argument lists read as it is made, has its (empty) structure (it had none: two errors, and the refresh ran the
    ''' empty statement of no record managers yet: two more).
    ''' </summary>
    <Fact>
    Public Sub ChartDesignerIsMadeWithItsGridStructured()
        Dim App As Act.UI.ActApplication = Host.Start(GetType(DashboardChartActivity), Host.SampleCopy())
        Try
            Dim Component As DashboardBaseGallanex = ListDashboardTests.Place(App, "Chart - Activity")
            Using F As New frmDashboardDesigner(Component.GetACTFramework, Component.Preferences, Component.TableName, Component.ConnectionString, Component.SQLString, Component.ComponentID, Component.GetusrDashboardGeneric, Nothing, GallanexEnumorators.DesignModeDashboard.DashboardDesigner, Component.ComponentStyle)
                Assert.NotNull(CType(Host.Find(F, "GridEX"), GridEX).RootTable)
            End Using
        Finally
            App.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Chart - Activity designed with All Dates and all record managers shows the three open activities, in its designer and
    ''' after OK; designed again with none ticked (Select None), none in its designer (it kept the three) and after OK.
    ''' </summary>
    <Fact>
    Public Sub NoRecordManagerTickedShowsNoRecords()
        Dim Shown As String() = Design("Chart - Activity", "ChartControl1", {"mnuSelectAll", "mnuSelectNone"},
                                       Function(F) {CType(Host.Find(F, "pnlChartControl").Controls.OfType(Of ChartControl)().First().DataSource, DataTable).Rows.Count.ToString()},
                                       Function(Component) {CType(CType(Host.Find(Component.GetusrDashboardGeneric, "ChartControl1"), ChartControl).DataSource, DataTable).Rows.Count.ToString()})
        Assert.Equal({"3", "3", "0", "0"}, Shown)
    End Sub

    ''' <summary>
    ''' List - Opportunities' designer, opened by the double click: once loaded, its list view (made with no ACT!
    ''' application, as the designer makes it) has not been refreshed by the designer's refresh, which read ACT!'s current
    ''' opportunities and set ACT!'s current opportunity in it (error windows); it shows its columns and no rows.
    ''' </summary>
    <Fact>
    Public Sub ListDesignerLeavesItsViewUnrefreshed()
        Dim App As Act.UI.ActApplication = Host.Start(GetType(DashboardChartActivity), Host.SampleCopy())
        Try
            Dim Component As DashboardBaseGallanex = ListDashboardTests.Place(App, "List - Opportunities")
            Dim Rows As Integer = -1
            OpenDesigner(Component, "GridEX1", Sub(F) Rows = CType(Host.Find(Host.Find(F, "pnlDesingerList"), "GridEX"), GridEX).RowCount)
            Assert.Equal(0, Rows)
        Finally
            App.Close()
        End Try
    End Sub

    ''' <summary>
    ''' The component's designer opened by a double click on its control <paramref name="Shown"/>; once the designer has
    ''' loaded (its Load pumps the window's messages while it binds its date ranges, and marks itself loaded after that:
    ''' the rest of the Load runs before the next tick), <paramref name="InDesigner"/> acts on it, then OK.
    ''' </summary>
    Private Shared Sub OpenDesigner(ByVal Component As DashboardBaseGallanex, ByVal Shown As String, ByVal InDesigner As Action(Of Form))
        Host.OnWindows("frmDashboardDesigner", New Action(Of Form)(Sub(F)
                                                                       Dim Later As New Timer With {.Interval = 150}
                                                                       AddHandler Later.Tick, Sub()
                                                                                                  If Not CBool(GetType(frmDashboardDesigner).GetField("isFormLoaded", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(F)) Then Return
                                                                                                  Later.Stop()
                                                                                                  Try
                                                                                                      InDesigner(F)
                                                                                                  Finally
                                                                                                      CType(Host.Find(F, "uiBtnOK"), Button).PerformClick()
                                                                                                  End Try
                                                                                              End Sub
                                                                       Later.Start()
                                                                   End Sub))
        GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Host.Find(Component.GetusrDashboardGeneric, Shown), {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' After the logon on the sample data, the component placed and its designer opened (<see cref="OpenDesigner"/>): All
    ''' Dates and the record managers' menu item clicked, what the designer shows read, OK; then what the component shows
    ''' read; once for each menu item named.
    ''' </summary>
    Private Shared Function Design(ByVal Name As String, ByVal Shown As String, ByVal Managers As String(), ByVal InDesigner As Func(Of Form, IEnumerable(Of String)), ByVal After As Func(Of DashboardBaseGallanex, IEnumerable(Of String))) As String()
        Dim App As Act.UI.ActApplication = Host.Start(GetType(DashboardChartActivity), Host.SampleCopy())
        Try
            Dim Component As DashboardBaseGallanex = ListDashboardTests.Place(App, Name)
            Dim Found As New List(Of String)
            For Each Item As String In Managers
                OpenDesigner(Component, Shown, Sub(F)
                                                   Dim Ranges As GridEX = CType(Host.Find(F, "GridEX_DateRange"), GridEX)
                                                   Ranges.Row = Ranges.GetRows().First(Function(R) CType(R.DataRow, GridExFunctions.myGridEXFormatCondition).Key.ToString() = "All Dates").Position
                                                   Host.Find(F, "GridEX_AvailUsers").ContextMenuStrip.Items(Item).PerformClick()
                                                   Found.AddRange(InDesigner(F))
                                               End Sub)
                If After IsNot Nothing Then Found.AddRange(After(Component))
            Next
            Return Found.ToArray()
        Finally
            App.Close()
        End Try
    End Function

End Class
