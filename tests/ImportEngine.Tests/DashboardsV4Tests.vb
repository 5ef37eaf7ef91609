Imports System.IO
Imports System.Windows.Forms
Imports Xunit
Imports Act.Framework.ComponentModel.Core.Dashboard
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Dashboards.v4

''' <summary>
''' The dashboards v4 (010), with the host started on a working copy of the sample database.
''' </summary>
Public Class DashboardsV4Tests

    ''' <summary>
    ''' Opportunities Dashboard, placed from the dashboard view's toolbox and connected, is headed by its own name and
    ''' has no placeholder footer (it showed "Calendar: " and "Test").
    ''' </summary>
    <Fact>
    Public Sub OpportunitiesDashboardIsHeadedByItsName()
        Dim App As Act.UI.ActApplication = Host.Start(GetType(DashboardComponentCLP), Host.SampleCopy())
        Try
            App.UIDashboardManager.ShowDashboardView()
            CType(Host.Find(App.CurrentView, "toolbox"), ComboBox).SelectedItem = "Opportunities Dashboard"
            Dim Component As DashboardComponentOLP = App.CurrentView.Controls.Find("dashboard", True)(0).Controls.OfType(Of DashboardComponentOLP)().Single()
            Assert.Equal("Opportunities Dashboard", Component.Header)
            Assert.Equal("", Component.Footer)
        Finally
            App.Close()
        End Try
    End Sub

    ''' <summary>
    ''' A custom table list whose framework component is replaced by a new one lists the table again (its list view
    ''' was disposed and never made again).
    ''' </summary>
    <Fact>
    Public Sub CustomTableListIsRebuiltWhenItsFrameworkComponentIsReplaced()
        Dim App As Act.UI.ActApplication = Host.Start(GetType(DashboardComponentCLP), Host.SampleCopy())
        Try
            Assert.NotNull(CustomSubEntity.NewSubEntity(App.ActFramework, "PROJECTS", "Projects", Nothing, True, "Customer projects", Nothing))
            Using F As New Form
                Dim Component As New DashboardComponentDIT
                F.Controls.Add(Component)
                Component.EntityName = "PROJECTS"
                Component.FrameworkDashboardComponent = New ActFrameworkDashboardComponent
                Component.FrameworkDashboardComponent = New ActFrameworkDashboardComponent
                Dim View As Gallanex.Common.Views.usrViewGeneric = Component.Controls.OfType(Of Gallanex.Common.Views.usrViewGeneric)().Single()
                Assert.False(View.IsDisposed)
            End Using
        Finally
            App.Close()
        End Try
    End Sub

    ''' <summary>A custom table list whose table is missing shows its message once, however often it is built.</summary>
    <Fact>
    Public Sub MissingCustomTableIsReportedOnce()
        Dim App As Act.UI.ActApplication = Host.Start(GetType(DashboardComponentCLP), Host.SampleCopy())
        Try
            Using F As New Form
                Dim Component As New DashboardComponentDIT
                F.Controls.Add(Component)
                Component.EntityName = "PROJECTS"
                Component.FrameworkDashboardComponent = New ActFrameworkDashboardComponent
                Assert.Equal(1, Component.Controls.OfType(Of Label)().Count(Function(L) L.Text.Contains("PROJECTS was not found")))
            End Using
        Finally
            App.Close()
        End Try
    End Sub

End Class
