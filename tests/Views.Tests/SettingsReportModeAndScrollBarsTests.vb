Imports System.IO
Imports System.Windows.Forms
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Views
Imports Xunit

''' <summary>
''' The settings window (frmAboutImpact, made as the Impact plug-in makes it) and the view options dialog (frmDesigner),
''' on the sample database logged on as Alex Reed.
''' </summary>
Public Class SettingsReportModeAndScrollBarsTests

    ''' <summary>
    ''' A report run mode saved as "no parameters" (InternalRun) shows as that mode, and Apply keeps it.
    ''' </summary>
    <Fact>
    Public Sub SettingsWindowShowsAndKeepsTheSavedReportRunMode()
        Dim App As Act.UI.ActApplication = GenericViewTests.LogOn()
        Try
            Dim Workgroup As String = App.ActFramework.SupplementalFileManager.Workgroup.Path.ToString()
            Dim Prefs As String = Path.Combine(Path.GetTempPath(), "views-" & Guid.NewGuid().ToString("N")) & "\"
            Dim View As Func(Of String, Preferences_View) = Function(Name) New Preferences_View(Prefs, Workgroup, "Sample", Name, False, String.Empty)
            Dim Reports As Preferences_View = View("RuntimeReports")
            Reports.SetValue("Report.RunMode.v12", "InternalRun")
            Using Settings As New frmAboutImpact(App, App.ActFramework, Nothing, Nothing, GallanexEnumorators.ProductMode.Impact, GallanexEnumorators.ApplicationMode.Designer, GallanexEnumorators.PluginMode.Impact, String.Empty, String.Empty,
                                                 New Preferences_Impact(Prefs, Workgroup), View("CONTACT"), View("GROUP"), View("COMPANY"), New Preferences_Calendar(Prefs, Workgroup, "Sample"), New Preferences_TaskList(Prefs, Workgroup, "Sample", String.Empty),
                                                 New Preferences_OpportunityList(Prefs, Workgroup), Reports, New Preferences_Memory(Prefs, Workgroup, "Sample"))
                Settings.Show()
                Assert.Equal("Internal (no parameters)", DesignerTests.Find(Of ComboBox)(Settings, "cboRunReportMode").Text)
                DesignerTests.Find(Of Button)(Settings, "uiBtnApply").PerformClick()
                Assert.Equal("InternalRun", Reports.GetValue("Report.RunMode.v12"))
            End Using
        Finally
            App.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Horizontal scroll bars chosen in the view options turn the grid's column auto-resize off, so its columns can
    ''' scroll; vertical ones alone turn it on.
    ''' </summary>
    <Fact>
    Public Sub DesignerScrollBarsSetColumnAutoResize()
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "views-" & Guid.NewGuid().ToString("N")) & "\"
        Dim App As Act.UI.ActApplication = GenericViewTests.LogOn()
        Try
            Dim Grid As New Janus.Windows.GridEX.GridEX
            Grid.RootTable = New Janus.Windows.GridEX.GridEXTable
            Using Form As frmDesigner = DesignerTests.Designer(App, Grid, New Preferences_Impact(Folder, "", "Sample"), New Preferences_View(Folder, "", "Sample", "CONTACT", False, ""))
                Form.Show()
                Dim Page As TabPage = DesignerTests.Find(Of TabPage)(Form, "TabStyle")
                DirectCast(Page.Parent, TabControl).SelectedTab = Page
                Dim Bars As ComboBox = DesignerTests.Find(Of ComboBox)(Form, "cboScrollBars")
                Bars.SelectedItem = Janus.Windows.GridEX.ScrollBars.Horizontal
                Assert.False(Grid.ColumnAutoResize)
                Bars.SelectedItem = Janus.Windows.GridEX.ScrollBars.Vertical
                Assert.True(Grid.ColumnAutoResize)
            End Using
        Finally
            App.Close()
            If Directory.Exists(Folder) Then Directory.Delete(Folder, True)
        End Try
    End Sub

End Class
