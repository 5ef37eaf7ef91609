Imports System.IO
Imports System.Windows.Forms
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Views
Imports Xunit

''' <summary>
''' The settings window (frmAboutImpact, made with the constructor the Impact plug-in calls) and the panels it opens,
''' on the sample database logged on as Alex Reed.
''' </summary>
Public Class SettingsWindowPanelsTests

    Private Shared Function Folder() As String
        Return Path.Combine(Path.GetTempPath(), "views-" & Guid.NewGuid().ToString("N")) & "\"
    End Function

    ''' <summary>
    ''' The Administrator Panel: a Runtime user selected (their modules loaded), then a Designer user, then another user;
    ''' each user's modules go to that user's own file, so the Designer user, whose modules were never loaded, gets none.
    ''' </summary>
    <Fact>
    Public Sub AdministratorPanelWritesNoUsersModulesIntoAnotherUsersFile()
        Dim App As Act.UI.ActApplication = GenericViewTests.LogOn()
        Try
            Dim Users As String = App.ActFramework.SupplementalFileManager.Workgroup.Path.ToString() & "\Gallanex\Impact\Users\"
            Directory.CreateDirectory(Users)
            ' The users file as the panel keeps it: Alex Reed in Runtime mode, the others in Designer mode.
            Dim Modes As New DataTable("AvailUsers")
            Modes.Columns.Add("UserID", GetType(String))
            Modes.Columns.Add("UserName", GetType(String))
            Modes.Columns.Add("AppMode", GetType(Integer))
            Dim Ids As New Dictionary(Of String, String)
            For Each User As Act.Framework.ActivityAvailUsers.AvailUser In App.ActFramework.Activities.GetAvailUsers().Cast(Of Act.Framework.ActivityAvailUsers.AvailUser)().OrderBy(Function(U) U.Name)
                Ids(User.Name) = User.ContactId.ToString()
                Modes.Rows.Add(User.ContactId.ToString(), User.Name, If(User.Name = "Alex Reed", GallanexEnumorators.ApplicationMode.Runtime, GallanexEnumorators.ApplicationMode.Designer))
            Next
            Modes.WriteXml(Users & "Users.Admin.XML", XmlWriteMode.WriteSchema)

            Dim Preferences As New Preferences_Impact(Folder(), App.ActFramework.SupplementalFileManager.Workgroup.Path.ToString())
            Using Panel As New frmAboutImpactAdmin(App, App.ActFramework, GallanexEnumorators.PluginMode.Impact, New ModuleOptions.AvailViewsDataTable(), Preferences)
                Panel.Show()
                Dim Grid As Janus.Windows.GridEX.GridEX = DirectCast(Panel.Controls.Find("GridEXUsers", True)(0), Janus.Windows.GridEX.GridEX)
                Assert.Equal({"Alex Reed", "Dana Moss", "Sam Ortiz"}, Enumerable.Range(0, Grid.RowCount).Select(Function(I) CStr(CType(Grid.GetRow(I).DataRow, DataRowView)("UserName"))).ToArray())
                For I As Integer = 0 To 2
                    Grid.Row = I
                    Application.DoEvents()
                Next
            End Using

            Assert.True(File.Exists(Users & Ids("Alex Reed") & ".xml"))
            Assert.False(File.Exists(Users & Ids("Dana Moss") & ".xml"))
        Finally
            App.Close()
        End Try
    End Sub

    ''' <summary>
    ''' The More dialog's Word add-on button, clicked to register an add-on that isn't installed (no adxLoader.dll in
    ''' the Plugins folder): nothing is registered, so the add-on stays noted as unregistered and the button still
    ''' offers to register it.
    ''' </summary>
    <Fact>
    Public Sub WordAddOnStaysUnregisteredWhenItsRegistrationFails()
        Dim App As Act.UI.ActApplication = GenericViewTests.LogOn()
        Try
            Dim Preferences As New Preferences_Impact(Folder(), App.ActFramework.SupplementalFileManager.Workgroup.Path.ToString())
            Preferences.SetValue("IsRegistered:adxLoader.dll", "FALSE")
            Using More As New frmAboutImpactMore(App, App.ActFramework, Nothing, Preferences)
                More.Show()
                Dim Button As Button = DirectCast(More.Controls.Find("uiBtnWordAddon", True)(0), Button)
                Button.PerformClick()

                Assert.Equal("FALSE", Preferences.GetValue("IsRegistered:adxLoader.dll"))
                Assert.DoesNotContain("UNRegister", Button.Text)
            End Using
        Finally
            App.Close()
        End Try
    End Sub

    ''' <summary>
    ''' The settings window's "use enhanced" button on an activity type that doesn't use the enhanced edit form: the
    ''' type is ticked and noted as enabled in the rules the window saves (the tick set in code raises no cell event).
    ''' </summary>
    <Fact>
    Public Sub UseEnhancedEnablesTheSelectedActivityTypesRule()
        Dim App As Act.UI.ActApplication = GenericViewTests.LogOn()
        Try
            Dim Workgroup As String = App.ActFramework.SupplementalFileManager.Workgroup.Path.ToString()
            Dim Prefs As String = Folder()
            Dim Preferences As New Preferences_Impact(Prefs, Workgroup)
            Dim View As Func(Of String, Preferences_View) = Function(Name) New Preferences_View(Prefs, Workgroup, "Sample", Name, False, String.Empty)
            Using Settings As New frmAboutImpact(App, App.ActFramework, Nothing, Nothing, GallanexEnumorators.ProductMode.Impact, GallanexEnumorators.ApplicationMode.Designer, GallanexEnumorators.PluginMode.Impact, String.Empty, String.Empty,
                                                 Preferences, View("CONTACT"), View("GROUP"), View("COMPANY"), New Preferences_Calendar(Prefs, Workgroup, "Sample"), New Preferences_TaskList(Prefs, Workgroup, "Sample", String.Empty),
                                                 New Preferences_OpportunityList(Prefs, Workgroup), View("RuntimeReports"), New Preferences_Memory(Prefs, Workgroup, "Sample"))
                Settings.Show()
                Dim Grid As Janus.Windows.GridEX.GridEX = DirectCast(Settings.Controls.Find("GridEXActivityTypesEdit", True)(0), Janus.Windows.GridEX.GridEX)
                Dim Position As Integer = Enumerable.Range(0, Grid.RowCount).First(Function(I) Not Grid.GetRow(I).IsChecked)
                Grid.Row = Position
                Dim Key As String = CStr(Grid.GetRow().DataRow.Key)

                ' The button is on the activities' tab: that tab is shown.
                Dim Use As Button = DirectCast(Settings.Controls.Find("uiBtnActivityUseEnhanced", True)(0), Button)
                Dim Page As Control = Use
                Do Until TypeOf Page Is TabPage
                    Page = Page.Parent
                Loop
                DirectCast(Page.Parent, TabControl).SelectedTab = DirectCast(Page, TabPage)
                Use.PerformClick()

                Assert.True(Grid.GetRow(Position).IsChecked)
                Dim Rule As DataRow = Settings.odsTypesEditForms.Tables("Rules").Rows.Cast(Of DataRow)().First(Function(R) CStr(R("Column2")) = Key)
                Assert.True(CBool(Rule("isEnabled")))
            End Using
        Finally
            App.Close()
        End Try
    End Sub

End Class
