Imports Xunit
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraReports.UserDesigner

''' <summary>076 Gallanex.UI.Dashboards: the designer window, made as the program makes its main form.</summary>
Public Class DashboardsTests

    Private Shared Sub Pump(ByVal Milliseconds As Integer)
        Dim Until As Date = Now.AddMilliseconds(Milliseconds)
        While Now < Until
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
    End Sub

    <Fact>
    Public Sub NewReportOnTheRibbonOpensABlankReportOnTheDesignSurface()
        Dim Main As New Gallanex.UI.Dashboards.Form1
        Main.Show()
        Pump(500)
        Dim Ribbon As Control = Main.Controls("RibbonControl1")
        Dim Buttons As List(Of ButtonBase) = Descendants(Ribbon).OfType(Of ButtonBase)().ToList()
        ' The ribbon's tabs: its three pages, the designer's shown.
        Assert.Equal({"Report Designer", "Print Preview", "HTML View"}, Buttons.OfType(Of RadioButton)().Select(Function(T) T.Text).ToArray())
        Dim Panel As XRDesignPanel = CType(Main.Controls("XrDesignPanel1"), XRDesignPanel)
        Assert.Null(Panel.Report)

        Buttons.OfType(Of Button)().First(Function(B) B.Text = "New Report").PerformClick()

        Assert.Equal({"TopMargin", "Detail", "BottomMargin"}, Panel.Report.Bands.Select(Function(B) B.Name).ToArray())
        Assert.NotNull(Panel.Report.Bands(BandKind.Detail))
        Main.Close()
    End Sub

    Private Shared Function Descendants(ByVal Parent As Control) As IEnumerable(Of Control)
        Return Parent.Controls.Cast(Of Control)().SelectMany(Function(C) {C}.Concat(Descendants(C)))
    End Function

End Class
