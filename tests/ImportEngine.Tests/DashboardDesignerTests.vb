Imports System.IO
Imports System.Windows.Forms
Imports Xunit
Imports Gallanex.Common.Dashboards
Imports DevExpress.XtraCharts
Imports Janus.Windows.GridEX
Imports Gallanex.Common.GridEx

Public Class DashboardDesignerTests

    ''' <summary>
    ''' An administrator's double click on a contact chart component opens the dashboard designer; its OK saves the
    ''' chart's layout to the file the component's settings name.
    ''' </summary>
    <Fact>
    Public Sub DesignerOpensFromTheChartAndSavesItsLayout()
        Dim App As Act.UI.ActApplication = Host.Start(GetType(DashboardChartContact), Host.SampleCopy())
        Try
            Dim Component As New DashboardChartContact
            Dim Panel As usrDashboardGeneric = Component.GetusrDashboardGeneric
            Assert.NotNull(Panel)
            Dim Layout As String = Component.Preferences.ChartConfigurationFilename
            If File.Exists(Layout) Then File.Delete(Layout)
            Dim Opened As Boolean = False
            Host.OnWindows("frmDashboardDesigner", New Action(Of Form)(Sub(F)
                                                                           Opened = True
                                                                           CType(Host.Find(F, "uiBtnOK"), Button).PerformClick()
                                                                       End Sub))
            Dim Chart As Control = Host.Find(Panel, "ChartControl1")
            GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Chart, {EventArgs.Empty})
            Assert.True(Opened)
            Assert.True(File.Exists(Layout))
        Finally
            App.Close()
        End Try
    End Sub

    ''' <summary>
    ''' An administrator places a contact chart on the host's dashboard view (Chart - Contacts, its toolbox name) and
    ''' designs it: in its designer, Select All on the record managers' list and All Dates show the sample contacts in
    ''' the chart; OK hands the settings to the dashboard, which shows those records, each with the create date its
    ''' default series counts, also when it is made anew.
    ''' </summary>
    <Fact>
    Public Sub DesignedChartShowsTheSampleContacts()
        Dim App As Act.UI.ActApplication = Host.Start(GetType(DashboardChartContact), Host.SampleCopy())
        Try
            App.UIDashboardManager.ShowDashboardView()
            Dim Toolbox As ComboBox = CType(Host.Find(App.CurrentView, "toolbox"), ComboBox)
            Toolbox.SelectedItem = "Chart - Contacts"
            Dim Component As DashboardChartContact = Toolbox.Parent.Controls.OfType(Of DashboardChartContact)().Single()
            Assert.Equal(5, Design(Component))
            Assert.Equal(5, Records(Chart(Component)))
            Assert.Equal(5, CType(Chart(Component).DataSource, DataTable).Select("[" & Chart(Component).Series(0).ArgumentDataMember & "] IS NOT NULL").Length)
            Dim Again As New DashboardChartContact With {.ComponentID = Component.ComponentID}
            Again.InitializeDashboard(True)
            Assert.Equal(5, Records(Chart(Again)))
        Finally
            App.Close()
        End Try
    End Sub

    ''' <summary>
    ''' An activity chart designed the same way shows the sample activities but the cleared one, each with the start
    ''' its default series counts.
    ''' </summary>
    <Fact>
    Public Sub DesignedActivityChartLeavesOutClearedActivities()
        Dim App As Act.UI.ActApplication = Host.Start(GetType(DashboardChartActivity), Host.SampleCopy())
        Try
            Dim Component As New DashboardChartActivity
            Assert.Equal(3, Design(Component))
            Assert.Equal(3, CType(Chart(Component).DataSource, DataTable).Select("[" & Chart(Component).Series(0).ArgumentDataMember & "] IS NOT NULL").Length)
        Finally
            App.Close()
        End Try
    End Sub

    ''' <summary>Opens the component's designer by a double click on its chart, chooses all record managers and All
    ''' Dates and presses OK; the number of records the designer's chart showed.</summary>
    Private Shared Function Design(ByVal Component As DashboardBaseGallanex) As Integer
        Dim Shown As Integer = -1
        Host.OnWindows("frmDashboardDesigner", New Action(Of Form)(Sub(F)
                                                                       Host.Find(F, "GridEX_AvailUsers").ContextMenuStrip.Items("mnuSelectAll").PerformClick()
                                                                       Dim Ranges As GridEX = CType(Host.Find(F, "GridEX_DateRange"), GridEX)
                                                                       Ranges.Row = Ranges.GetRows().First(Function(R) CType(R.DataRow, GridExFunctions.myGridEXFormatCondition).Key.ToString = "All Dates").Position
                                                                       Shown = Records(Host.Find(F, "pnlChartControl").Controls.OfType(Of ChartControl)().First())
                                                                       CType(Host.Find(F, "uiBtnOK"), Button).PerformClick()
                                                                   End Sub))
        GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Chart(Component), {EventArgs.Empty})
        Return Shown
    End Function

    Private Shared Function Chart(ByVal Component As DashboardBaseGallanex) As ChartControl
        Return CType(Host.Find(Component.GetusrDashboardGeneric, "ChartControl1"), ChartControl)
    End Function

    Private Shared Function Records(ByVal Chart As ChartControl) As Integer
        Return If(Chart.DataSource Is Nothing, 0, CType(Chart.DataSource, DataTable).Rows.Count)
    End Function

End Class
