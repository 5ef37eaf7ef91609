Imports System.IO
Imports System.Windows.Forms
Imports Xunit
Imports Gallanex.Common.Dashboards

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

End Class
