Imports System.IO
Imports Xunit
Imports Gallanex.Custom.DisablePrint

''' <summary>
''' 029 DisablePrint in the host: a user who is neither administrator nor manager loses printing,
''' reports and mail merge; the quick-print dialog can't be confirmed by anyone.
''' </summary>
Public Class DisablePrintTests
    Implements IDisposable

    Private Const Menu As String = "act-ui://com.act/application/menu"
    Private ReadOnly Logs As String = Path.Combine(Path.GetTempPath(), "disableprint-" & Guid.NewGuid.ToString("N"))
    Private ReadOnly OldConfig As String = Environment.GetEnvironmentVariable("XDG_CONFIG_HOME")

    Public Sub New()
        ' The plug-in logs what it can't find of ACT!'s own navigation bar layout.
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Logs)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", OldConfig)
        If Directory.Exists(Logs) Then Directory.Delete(Logs, True)
    End Sub

    ''' <summary>As ActHost starts, logged on as the given user; the plug-in looks at the host a second after logon.</summary>
    Private Shared Function Start(ByVal Data As String, ByVal User As String) As Act.UI.ActApplication
        Dim App As New Act.UI.ActApplication
        For Each Plugin As Act.UI.IPlugin In ActHost.PluginLoader.CreatePlugins(GetType(SDKExample).Assembly)
            Plugin.OnLoad(App)
        Next
        App.Show()
        App.Logon(Data, User, "")
        Host.Pump(1800)
        Return App
    End Function

    <Fact>
    Public Sub StandardUserLosesPrintReportsAndMailMerge()
        Dim Data As String = Host.SampleCopy()
        Dim App As Act.UI.ActApplication = Start(Data, "Sam Ortiz")

        Assert.NotNull(Host.MenuItem(App, SDKExample.Gallanex_URN_ViewName))
        For Each Hidden As String In {"/file/print", "/file/printcurrentwindow", "/file/printselected", "/report", "/write/mailmerge"}
            Assert.Null(Host.MenuItem(App, Menu & Hidden))
        Next
        Assert.NotNull(Host.MenuItem(App, Menu & "/file/exit"))
        App.Close()
        File.Delete(Data)
    End Sub

    <Fact>
    Public Sub AdministratorKeepsTheMenusButQuickPrintCantBeConfirmed()
        Dim Data As String = Host.SampleCopy()
        Dim App As Act.UI.ActApplication = Start(Data, "Alex Reed")
        Assert.NotNull(Host.MenuItem(App, Menu & "/report"))
        Dim Print As ToolStripMenuItem = Host.MenuItem(App, Menu & "/file/print")
        Assert.NotNull(Print)

        Dim OkEnabled As Boolean = True
        Using Host.OnWindows("QuickPrintOptions", New Action(Of Form)(Sub(F)
                                                                          Host.Pump(600)
                                                                          OkEnabled = Host.Find(F, "btnOK").Enabled
                                                                          F.DialogResult = DialogResult.Cancel
                                                                      End Sub))
            Print.PerformClick()
        End Using
        Assert.False(OkEnabled)
        App.Close()
        File.Delete(Data)
    End Sub

    <Fact>
    Public Sub MenuItemOpensTheAboutBox()
        Dim Data As String = Host.SampleCopy()
        Dim App As Act.UI.ActApplication = Start(Data, "Sam Ortiz")
        Dim Title As String = Nothing
        Using Host.OnWindows("frmAboutBox", New Action(Of Form)(Sub(F)
                                                                    Title = F.Text
                                                                    F.Close()
                                                                End Sub))
            Host.MenuItem(App, SDKExample.Gallanex_URN_ViewName).PerformClick()
        End Using
        Assert.Equal("About DisablePrint", Title)
        App.Close()
        File.Delete(Data)
    End Sub
End Class
