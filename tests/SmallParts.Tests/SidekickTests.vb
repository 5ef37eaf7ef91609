Imports System.IO
Imports Xunit
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.Objects
Imports Gallanex.Common.Utilities

''' <summary>
''' 088 Gallanex.Sidekick: its main window over the ACT! stand-in's sample data, with the log-on window
''' and the welcome panel's list of databases.
''' </summary>
Public Class SidekickTests

    ''' <summary>The preferences the main window reads (the path its constructor builds).</summary>
    Private Shared Function Preferences() As Preferences_StandAlone
        Return New Preferences_StandAlone(Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Gallanex Impact V4\" & "\Gallanex.UI.StandAlone\")
    End Function

    <Fact>
    Public Sub MainWindowLogsOnThroughTheLogOnWindowAndShowsTheContacts()
        Dim Data As String = Host.SampleCopy()
        Dim Prefs As Preferences_StandAlone = Preferences()
        Prefs.SetValue("AutoLogon", "")
        Prefs.SetValue("LastPadFile", Data)
        Prefs.SetValue("StartupViewName", "Contacts")
        Dim Steps As Timer = Host.OnWindows("frmLogin", CType(Sub(F As Form)
                                                                 CType(F, Gallanex.Sidekick.frmLogin).UserName = "Alex Reed"
                                                                 CType(Host.Find(F, "btnOK"), Button).PerformClick()
                                                             End Sub, Action(Of Form)))
        Dim Main As New Gallanex.Sidekick.frmSidekick
        Main.Show()
        Host.Pump(4000)
        Steps.Stop()

        Assert.Equal("SideKick 2011 for ACT! - " & Path.GetFileNameWithoutExtension(Data), Main.Text)
        Assert.NotNull(Host.Find(Main, "usrViewContactList"))
        ' The user is kept encrypted, as the automatic log-on reads it back.
        Assert.Equal("Alex Reed", Security.Decrypt(Preferences().GetValue("Lastusr")))
        ' View > Notes, from the menu bar's View menu, shows the notes list.
        Dim View As ToolStripDropDownItem = CType(CType(Host.Find(Main, "UiCmdBarTopMenu"), ToolStrip).Items("mnuView"), ToolStripDropDownItem)
        View.DropDownItems("mnuViewNotes").PerformClick()
        Host.Pump(1000)
        Assert.NotNull(Host.Find(Main, "usrViewNotes"))
        Main.Close()
        File.Delete(Data)
    End Sub

    <Fact>
    Public Sub ClickingANavigatorButtonSwitchesTheView()
        Dim Data As String = Host.SampleCopy()
        Dim Prefs As Preferences_StandAlone = Preferences()
        Prefs.SetValue("AutoLogon", "")
        Prefs.SetValue("LastPadFile", Data)
        Prefs.SetValue("StartupViewName", "Contacts")
        Dim Steps As Timer = Host.OnWindows("frmLogin", CType(Sub(F As Form)
                                                                 CType(F, Gallanex.Sidekick.frmLogin).UserName = "Alex Reed"
                                                                 CType(Host.Find(F, "btnOK"), Button).PerformClick()
                                                             End Sub, Action(Of Form)))
        Dim Main As New Gallanex.Sidekick.frmSidekick
        Main.Show()
        Host.Pump(4000)
        Steps.Stop()

        ' The navigator docks at the left of the views, its Groups button selects the groups list.
        Dim Navigator As Control = Host.Find(Main, "uipNavigator")
        Assert.Equal(DockStyle.Left, Navigator.Dock)
        Assert.True(Navigator.Visible)
        Dim Groups As Button = AllControls(Navigator).OfType(Of Button)().First(Function(B) B.Text = "Groups")
        Groups.PerformClick()
        Host.Pump(1000)
        Dim Shown As Control = Host.Find(Main, "pnlViewContainer").Controls(0)
        Assert.Equal("usrViewGroups", Shown.Name)
        Assert.True(Main.PointToClient(Shown.PointToScreen(Point.Empty)).X >= Navigator.Right)
        Main.Close()
        File.Delete(Data)
    End Sub

    ''' <summary>
    ''' The navigator's Opportunities button shows the opportunity list, listing the sample's opportunities; a user sees
    ''' each of its rows (no panel of the list covers them: its panels dock as their designer's panel info says).
    ''' </summary>
    <Fact>
    Public Sub TheOpportunitiesViewListsTheSampleOpportunities()
        Dim Data As String = Host.SampleCopy()
        Dim Prefs As Preferences_StandAlone = Preferences()
        Prefs.SetValue("AutoLogon", "")
        Prefs.SetValue("LastPadFile", Data)
        Prefs.SetValue("StartupViewName", "Contacts")
        Dim Steps As Timer = Host.OnWindows("frmLogin", CType(Sub(F As Form)
                                                                 CType(F, Gallanex.Sidekick.frmLogin).UserName = "Alex Reed"
                                                                 CType(Host.Find(F, "btnOK"), Button).PerformClick()
                                                             End Sub, Action(Of Form)))
        Dim Main As New Gallanex.Sidekick.frmSidekick
        Main.Show()
        Host.Pump(4000)
        Steps.Stop()

        Dim Names As String()
        ' (while the list can't build its colour rules, it says so in a message box for each)
        Dim Boxes As Timer = Host.OnWindows("MessageBox", DialogResult.OK, "MessageBox", DialogResult.OK)
        Try
            AllControls(Host.Find(Main, "uipNavigator")).OfType(Of Button)().First(Function(B) B.Text = "Opportunities").PerformClick()
            Host.Pump(1000)
            Dim Grid As Object = Host.Find(Host.Find(Main, "UsrViewOpportunityList"), "GridEX_Opps")
            Names = CType(Grid.DataSource, DataTable).Rows.Cast(Of DataRow)().Select(Function(R) CStr(R("OPPORTUNITY Name"))).OrderBy(Function(N) N).ToArray()
            Dim Rows As DataGridView = CType(Grid, DataGridView)
            For Each Row As DataGridViewRow In Rows.Rows
                Dim Cell As Rectangle = Rows.GetRowDisplayRectangle(Row.Index, True)
                Dim Seen As Control = ShownAt(Main, Rows.PointToScreen(New Point(Cell.X + Cell.Width \ 2, Cell.Y + Cell.Height \ 2)))
                Assert.True(Not Cell.IsEmpty AndAlso (Seen Is Rows OrElse Rows.Contains(Seen)), Seen.Name)
            Next
        Finally
            Boxes.Stop()
            Main.Close()
            File.Delete(Data)
        End Try
        Assert.Equal({"Kitchen fit-out", "Tool supply 2025"}, Names)
    End Sub

    ''' <summary>The control a user sees at a point of the screen inside the window: the topmost shown one there.</summary>
    Private Shared Function ShownAt(ByVal Window As Control, ByVal Point As Point) As Control
        Dim Seen As Control = Window
        Dim Child As Control = Window.GetChildAtPoint(Window.PointToClient(Point), GetChildAtPointSkip.Invisible)
        While Child IsNot Nothing
            Seen = Child
            Child = Seen.GetChildAtPoint(Seen.PointToClient(Point), GetChildAtPointSkip.Invisible)
        End While
        Return Seen
    End Function

    Private Shared Function AllControls(ByVal Parent As Control) As IEnumerable(Of Control)
        Return Parent.Controls.Cast(Of Control)().SelectMany(Function(C) {C}.Concat(AllControls(C)))
    End Function

    <Fact>
    Public Sub AnUnknownSavedUserGetsTheLogOnWindowAndTheWelcomePanelListsTheDatabase()
        Dim Data As String = Host.SampleCopy()
        Dim Prefs As Preferences_StandAlone = Preferences()
        Prefs.SetValue("AutoLogon", "TRUE")
        Prefs.SetValue("Lastusr", Security.Encrypt("Nobody"))
        Prefs.SetValue("Lastpw", "")
        Prefs.SetValue("LastPadFile", Data)
        Prefs.SetValue("DatabaseList", "")
        Dim Shown As String = Nothing
        Dim Steps As Timer = Host.OnWindows("frmLogin", CType(Sub(F As Form)
                                                                 Shown = CType(F, Gallanex.Sidekick.frmLogin).UserName
                                                                 F.DialogResult = DialogResult.Cancel
                                                             End Sub, Action(Of Form)))
        Dim Main As New Gallanex.Sidekick.frmSidekick
        Main.Show()
        Host.Pump(3000)
        Steps.Stop()

        Assert.Equal("SideKick 2011 for ACT!", Main.Text)
        ' The log-on window offers the saved user as typed, not as stored.
        Assert.Equal("Nobody", Shown)
        Assert.True(Host.Find(Main, "pnlWelcome").Visible)
        Dim List As ListBox = CType(Host.Find(Main, "lbDatabases"), ListBox)
        Assert.Equal(Data, CStr(CType(List.SelectedItem, ObjectNamed).Value))
        Assert.Equal(Data, Preferences().GetValue("DatabaseList"))

        Main.Close()
        File.Delete(Data)
    End Sub
End Class
