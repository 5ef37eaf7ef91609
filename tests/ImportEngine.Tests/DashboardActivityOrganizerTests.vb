Imports System.Windows.Forms
Imports Xunit
Imports Gallanex.Common.Dashboards
Imports DevExpress.XtraCharts
Imports Janus.Windows.GridEX
Imports Gallanex.Common.GridEx

''' <summary>
''' The activity components count by organizer and type (the ACTIVITY view's ORGANIZER and ACTIVITY_TYPE), designed by the
''' administrator as in DashboardDesignerTests: a double click opens the component's designer, where the record managers
''' are ticked and All Dates chosen.
''' </summary>
Public Class DashboardActivityOrganizerTests

    ''' <summary>
    ''' Pivot - Activity with its default fields (organizer in rows, start month in columns, a count of the activity types
    ''' as data), designed with all record managers and All Dates: a row for each organizer of the open sample activities,
    ''' with the count of theirs.
    ''' </summary>
    <Fact>
    Public Sub ActivityPivotCountsByOrganizer()
        Dim Shown As String() = Design(Function() New DashboardPivotActivity, "PivotGridControl1", {}, Nothing,
                                       Function(Component)
                                           Dim Cells As DataGridView = CType(Host.Find(Host.Find(Component.GetusrDashboardGeneric, "PivotGridControl1"), "cells"), DataGridView)
                                           Return CType(Cells.DataSource, DataTable).Rows.Cast(Of DataRow)().Select(Function(R) R("Organizer").ToString() & ":" & R("Grand Total").ToString())
                                       End Function)
        Assert.Equal({"Alex Reed:1", "Dana Moss:1", "Sam Ortiz:1", "Grand Total:3"}, Shown)
    End Sub

    ''' <summary>
    ''' Chart - Activity with only Dana Moss ticked among the record managers (the designer filters by
    ''' [ACTIVITY].[ORGANIZER]) and All Dates: the designer's chart shows only her activity.
    ''' </summary>
    <Fact>
    Public Sub ActivityChartDesignerFiltersByOrganizer()
        Dim Shown As String() = Design(Function() New DashboardChartActivity, "ChartControl1", {"Dana Moss"},
                                       Function(F)
                                           Dim Data As DataTable = CType(Host.Find(F, "pnlChartControl").Controls.OfType(Of ChartControl)().First().DataSource, DataTable)
                                           Return Data.Rows.Cast(Of DataRow)().Select(Function(R) R("ACTIVITY REGARDING").ToString())
                                       End Function, Nothing)
        Assert.Equal({"Quarterly review"}, Shown)
    End Sub

    ''' <summary>
    ''' After the logon on the sample data, the component made, its designer opened by a double click on its control: All
    ''' Dates, the record managers named ticked (none named: all) by clicks on the ticks, what the designer shows read, OK;
    ''' then what the component shows read.
    ''' </summary>
    Private Shared Function Design(ByVal Make As Func(Of DashboardBaseGallanex), ByVal Shown As String, ByVal Managers As String(),
                                   ByVal InDesigner As Func(Of Form, IEnumerable(Of String)), ByVal After As Func(Of DashboardBaseGallanex, IEnumerable(Of String))) As String()
        Dim App As Act.UI.ActApplication = Host.Start(GetType(DashboardChartActivity), Host.SampleCopy())
        Try
            Dim Component As DashboardBaseGallanex = Make()
            Dim Found As New List(Of String)
            Host.OnWindows("frmDashboardDesigner", New Action(Of Form)(Sub(F)
                                                                           Try
                                                                               Dim Users As GridEX = CType(Host.Find(F, "GridEX_AvailUsers"), GridEX)
                                                                               Dim Ranges As GridEX = CType(Host.Find(F, "GridEX_DateRange"), GridEX)
                                                                               Ranges.Row = Ranges.GetRows().First(Function(R) Key(R) = "All Dates").Position
                                                                               Users.ContextMenuStrip.Items(If(Managers.Length = 0, "mnuSelectAll", "mnuSelectNone")).PerformClick()
                                                                               For Each Name As String In Managers
                                                                                   Users.Row = Users.GetRows().First(Function(R) Key(R) = Name).Position
                                                                                   GetType(DataGridView).GetMethod("OnCellMouseClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Users, {New DataGridViewCellMouseEventArgs(0, Users.Row, 5, 5, New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))})
                                                                               Next
                                                                               If InDesigner IsNot Nothing Then Found.AddRange(InDesigner(F))
                                                                           Finally
                                                                               CType(Host.Find(F, "uiBtnOK"), Button).PerformClick()
                                                                           End Try
                                                                       End Sub))
            GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Host.Find(Component.GetusrDashboardGeneric, Shown), {EventArgs.Empty})
            If After IsNot Nothing Then Found.AddRange(After(Component))
            Return Found.ToArray()
        Finally
            App.Close()
        End Try
    End Function

    Private Shared Function Key(ByVal Row As GridEXRow) As String
        Return CType(Row.DataRow, GridExFunctions.myGridEXFormatCondition).Key.ToString()
    End Function

End Class
