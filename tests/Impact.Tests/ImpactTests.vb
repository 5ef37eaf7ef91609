Imports System.IO
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Gallanex.UI.Impact, the main plug-in: its class ImpactforACT as the host joins it, the navigation
''' bar it adds to the contacts' explorer bar, and the text message window of the contact's phone menu.
''' </summary>
Public Class ImpactTests

    Private Shared Function LoggedOn(ByVal Data As String) As Act.UI.ActApplication
        Dim App As New Act.UI.ActApplication
        App.Show()
        App.Logon(Data, "Alex Reed", "")
        Return App
    End Function

    ''' <summary>
    ''' ActHost.exe's start (every plug-in of its folder: OnLoad, logon), the nag window closed: the plug-in adds its
    ''' Tools menu item, which opens its settings window. ImpactforACT reads the host program's name (the entry
    ''' assembly) as it is made, so the host runs as a program, in an application domain of its own.
    ''' </summary>
    <Fact>
    Public Sub PluginMenuOpensSettingsWindow()
        Dim Domain As AppDomain = AppDomain.CreateDomain("ActHost", Nothing, AppDomain.CurrentDomain.SetupInformation)
        Try
            Dim Hand As HostHand = CType(Domain.CreateInstanceAndUnwrap(GetType(HostHand).Assembly.FullName, GetType(HostHand).FullName), HostHand)
            Hand.Arm("act-ui://com.act/application/menu/tools/IMPMenu", "frmAboutImpact")
            Dim Program As New Threading.Thread(Sub() Domain.ExecuteAssembly(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ActHost.exe"), {Host.SampleCopy(), "Alex Reed"}))
            Program.SetApartmentState(Threading.ApartmentState.STA)
            Program.Start()
            Assert.True(Program.Join(90000), "the host did not close")
            Assert.True(Hand.Clicked, "no Tools menu item " & Hand.Urn)
            Assert.True(Hand.Seen, "the menu item opened no settings window")
        Finally
            AppDomain.Unload(Domain)
        End Try
    End Sub

    ''' <summary>
    ''' The trial's nag window, closed as it is, registers the trial with My Record's name and e-mail (read by their
    ''' ACT! real names, TBL_CONTACT.BUSINESS_EMAIL ...; the registration stand-in's answer is not read): the settings
    ''' window then shows My Record's e-mail as the registration e-mail. The trial records beside the test host are
    ''' put back after.
    ''' </summary>
    <Fact>
    Public Sub SettingsWindowShowsMyRecordsEmail()
        Dim Records As String() = {"RegistrationDataHost.xml", "RegistrationAIHost.xml"}.Select(Function(F) Path.Combine(Application.StartupPath, "Plugins", "Gallanex Computing", F)).ToArray()
        Dim Kept As Byte()() = Records.Select(Function(F) If(File.Exists(F), File.ReadAllBytes(F), Nothing)).ToArray()
        ' A new install's trial record, not yet registered.
        File.Delete(Records(0))
        Dim Service As New RegistrationService.WebRegistrationService()
        Dim Domain As AppDomain = AppDomain.CreateDomain("ActHost", Nothing, AppDomain.CurrentDomain.SetupInformation)
        Try
            Try
                Service.Start()
            Catch ex As Exception
                ' the port is taken by another start's stand-in, which answers as this one does
            End Try
            Dim Hand As HostHand = CType(Domain.CreateInstanceAndUnwrap(GetType(HostHand).Assembly.FullName, GetType(HostHand).FullName), HostHand)
            Hand.Register = True
            Hand.Label = "lblemail"
            Hand.Arm("act-ui://com.act/application/menu/tools/IMPMenu", "frmAboutImpact")
            Dim Program As New Threading.Thread(Sub() Domain.ExecuteAssembly(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ActHost.exe"), {Host.SampleCopy(), "Alex Reed"}))
            Program.SetApartmentState(Threading.ApartmentState.STA)
            Program.Start()
            Assert.True(Program.Join(90000), "the host did not close")
            Assert.Equal("alex@example.com", Hand.LabelText)
            ' A registered trial, not a licence: the record keeps no serial number.
            Dim Record As New DataSet()
            Record.ReadXml(Records(0))
            Assert.Equal("", Record.Tables(0).Rows(0)("SerialNumber"))
        Finally
            AppDomain.Unload(Domain)
            Try
                Service.Dispose()
            Catch ex As Exception
            End Try
            For I As Integer = 0 To Records.Length - 1
                If Kept(I) Is Nothing Then File.Delete(Records(I)) Else File.WriteAllBytes(Records(I), Kept(I))
            Next
        End Try
    End Sub

    ''' <summary>
    ''' The settings window's Administrator Panel, made as its button makes it, lists the database's users (each in
    ''' the Designer mode until an administrator changes it); its users grid takes its columns from its layout.
    ''' </summary>
    <Fact>
    Public Sub AdministratorPanelListsTheUsers()
        Using App As Act.UI.ActApplication = LoggedOn(Host.SampleCopy())
            Dim Preferences As New Gallanex.Common.Classes.Preferences_Impact(Path.Combine(Path.GetTempPath(), "impact-" & Guid.NewGuid().ToString("N")) & "/", App.ActFramework.SupplementalFileManager.Workgroup.Path.ToString())
            Using Panel As New Gallanex.Common.Views.frmAboutImpactAdmin(App, App.ActFramework, Gallanex.Common.Utilities.GallanexEnumorators.PluginMode.Impact, New Gallanex.Common.Classes.ModuleOptions.AvailViewsDataTable(), Preferences)
                Panel.Show(App)
                Host.Pump(300)
                Dim Grid As Janus.Windows.GridEX.GridEX = CType(Host.Find(Panel, "GridEXUsers"), Janus.Windows.GridEX.GridEX)
                Dim Users = Enumerable.Range(0, Grid.RowCount).Select(Function(I) CType(Grid.GetRow(I).DataRow, DataRowView)).ToList()
                Assert.Equal({"Alex Reed", "Dana Moss", "Sam Ortiz"}, Users.Select(Function(U) CStr(U("UserName"))).OrderBy(Function(N) N).ToArray())
                Assert.All(Users, Sub(U) Assert.Equal(CInt(Gallanex.Common.Utilities.GallanexEnumorators.ApplicationMode.Designer), CInt(U("AppMode"))))
                Assert.True(Grid.RootTable.Columns("AppMode").HasValueList)
            End Using
        End Using
    End Sub

    Private Shared Function Member(ByVal Bar As Object, ByVal Name As String) As Object
        Return Bar.GetType().GetProperty(Name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(Bar)
    End Function

    ''' <summary>
    ''' The navigation bar lists the workgroup's saved lookups on its Saved tab; the lookups menu's Remove
    ''' deletes the selected one's file and rule. (The Saved tab is hidden in this version's design: the
    ''' test shows it.)
    ''' </summary>
    <Fact>
    Public Sub NavigationBarRemovesSelectedLookup()
        Using App As Act.UI.ActApplication = LoggedOn(Host.SampleCopy())
            Dim Queries As String = Path.Combine(App.ActFramework.SupplementalFileManager.Workgroup.Path.ToString(), "Queries")
            Directory.CreateDirectory(Queries)
            Dim Qry As String = Path.Combine(Queries, "Hot Prospects.QRY")
            File.WriteAllText(Qry, "<lookup><criteria Column=""City"" Operator=""Contains"" Value=""a"" /></lookup>")
            Dim Bar As New Gallanex.UI.Impact.usrNavigationGallanex(App, App.ActFramework)
            CType(Member(Bar, "UiTPQueries"), Janus.Windows.UI.Tab.UITabPage).TabVisible = True
            App.Controls.Add(Bar)
            Bar.BringToFront()
            Host.Pump(300)
            Dim Grid As Janus.Windows.GridEX.GridEX = CType(Host.Find(Bar, "GridEX_FilesDataRules"), Janus.Windows.GridEX.GridEX)
            Dim Keys = Function() Enumerable.Range(0, Grid.RowCount).Select(Function(I) CStr(Grid.GetRow(I).DataRow.Key)).ToList()
            Dim Index As Integer = Keys().IndexOf("Hot Prospects")
            Assert.True(Index >= 0)
            Grid.Row = Index
            Host.OnWindows("MessageBox", DialogResult.Yes)
            CType(Member(Bar, "UiContextMenuLookups"), ContextMenuStrip).Items("mnuGrid_LookupsRemove").PerformClick()
            Assert.False(File.Exists(Qry))
            Assert.DoesNotContain("Hot Prospects", Keys())
        End Using
    End Sub

    ''' <summary>
    ''' The lookups menu's Create opens ACT!'s advanced query, whose lookup becomes current; Save writes it
    ''' to the workgroup's Queries folder, where the bar lists it, and its criteria read back.
    ''' </summary>
    <Fact>
    Public Sub NavigationBarSavesCreatedLookup()
        Using App As Act.UI.ActApplication = LoggedOn(Host.SampleCopy())
            Dim Queries As String = Path.Combine(App.ActFramework.SupplementalFileManager.Workgroup.Path.ToString(), "Queries")
            Directory.CreateDirectory(Queries)
            Dim Bar As New Gallanex.UI.Impact.usrNavigationGallanex(App, App.ActFramework)
            CType(Member(Bar, "UiTPQueries"), Janus.Windows.UI.Tab.UITabPage).TabVisible = True
            App.Controls.Add(Bar)
            Bar.BringToFront()
            Host.Pump(300)
            Dim Menu As ContextMenuStrip = CType(Member(Bar, "UiContextMenuLookups"), ContextMenuStrip)
            Host.OnWindows("System.Windows.Forms.Form", New Action(Of Form)(Sub(F)
                                                                               CType(Host.Find(F, "cboField"), ComboBox).SelectedItem = "BUSINESS_CITY"
                                                                               Host.Find(F, "txtValue").Text = "o"
                                                                               CType(Host.Find(F, "btnOK"), Button).PerformClick()
                                                                           End Sub))
            Menu.Items("mnuGrid_LookupsCreate").PerformClick()
            Assert.IsType(Of Act.Framework.Lookups.ContactLookup)(App.ApplicationState.CurrentContactQuery)
            Host.OnWindows("CommonDialog", New Action(Of Form)(Sub(F)
                                                                   F.Controls.OfType(Of ComboBox).First(Function(C) C.Text = "").Text = "Cities.QRY"
                                                                   F.Controls.OfType(Of Button).First(Function(B) B.Text = "Save").PerformClick()
                                                               End Sub))
            Menu.Items("mnuGrid_LookupsSave").PerformClick()
            Dim Saved As String = Path.Combine(Queries, "Cities.QRY")
            Assert.True(File.Exists(Saved))
            Using Fs As New FileStream(Saved, FileMode.Open)
                Dim Criteria() As Act.Framework.Lookups.Criteria = App.ActFramework.Lookups.LoadLookupCriteria(Fs)
                Assert.Equal("o", CStr(Assert.Single(Criteria).Value))
            End Using
            Dim Grid As Janus.Windows.GridEX.GridEX = CType(Host.Find(Bar, "GridEX_FilesDataRules"), Janus.Windows.GridEX.GridEX)
            Assert.Contains("Cities", Enumerable.Range(0, Grid.RowCount).Select(Function(I) CStr(Grid.GetRow(I).DataRow.Key)))
        End Using
    End Sub

    ''' <summary>The phone menu's Send Text Message window: Send records the message as a history of the contact.</summary>
    <Fact>
    Public Sub TextMessageIsRecordedInContactHistory()
        Dim Data As String = Host.SampleCopy()
        Using App As Act.UI.ActApplication = LoggedOn(Data)
            Dim Contact As Act.Framework.Contacts.Contact = App.ActFramework.Contacts.GetMyRecord()
            Dim Before As Integer = App.ActFramework.Histories.GetHistories(Nothing, Contact).Count
            Dim Window As New Gallanex.UI.Impact.frmPhoneTextMessage(App, App.ActFramework, Nothing, "555-0100", Contact)
            Host.OnWindows("frmPhoneTextMessage", New Action(Of Form)(Sub(F)
                                                                          Host.Find(F, "txtMessage").Text = "Running late, there at ten."
                                                                          CType(Host.Find(F, "btnSend"), Button).PerformClick()
                                                                      End Sub),
                           "MessageBox", DialogResult.OK)
            Assert.Equal(DialogResult.OK, Window.ShowDialog(App))
            Dim After = App.ActFramework.Histories.GetHistories(Nothing, Contact).Cast(Of Act.Framework.Histories.History).ToList()
            Assert.Equal(Before + 1, After.Count)
            Assert.Contains(After, Function(H) H.Regarding = "Text message to 555-0100" AndAlso H.Details.Contains("there at ten"))
        End Using
    End Sub

End Class

''' <summary>
''' A user's hand in the host's application domain (the host's program runs there): it closes the nag window,
''' answers No to message boxes, clicks a menu item once the host is logged on, and closes the window that
''' item opens, then the host.
''' </summary>
Public Class HostHand
    Inherits MarshalByRefObject

    Public Urn As String
    Public Clicked As Boolean
    Public Seen As Boolean
    ''' <summary>Set: the nag window is closed as it is, which registers the trial (else it is left unregistered).</summary>
    Public Register As Boolean
    ''' <summary>Set: the text of this control of the window is noted in LabelText.</summary>
    Public Label As String
    Public LabelText As String
    Private Closing As Boolean

    Public Sub Arm(ByVal Urn As String, ByVal Window As String)
        Me.Urn = Urn
        Dim Worker As New Threading.Thread(Sub() Watch(Window)) With {.IsBackground = True}
        Worker.Start()
    End Sub

    Private Sub Watch(ByVal Window As String)
        Dim Until As Date = Now.AddSeconds(80)
        Dim App As Act.UI.ActApplication = Nothing
        While Now < Until
            Threading.Thread.Sleep(200)
            Try
                Dim WindowOpen As Boolean = False
                For Each F As Form In Application.OpenForms.Cast(Of Form).ToList()
                    If Not F.Visible Then Continue For
                    Dim Name As String = F.GetType().FullName
                    If Name.Contains("frmNagRegistration") Then
                        F.BeginInvoke(New Action(Sub() If Register Then F.Close() Else Host.CloseNag(F)))
                    ElseIf Name.Contains("MessageBox") Then
                        F.BeginInvoke(New Action(Sub() F.DialogResult = DialogResult.No))
                    ElseIf Name.Contains(Window) Then
                        Seen = True
                        WindowOpen = True
                        If Label IsNot Nothing AndAlso LabelText Is Nothing Then LabelText = CStr(F.Invoke(New Func(Of String)(Function() Host.Find(F, Label).Text)))
                        F.BeginInvoke(New Action(AddressOf F.Close))
                    ElseIf TypeOf F Is Act.UI.ActApplication Then
                        App = CType(F, Act.UI.ActApplication)
                    End If
                Next
                ' Once the window was seen and has closed (its modal loop ended), the host is closed; dialogs it
                ' shows on closing are answered too.
                If Seen AndAlso Not WindowOpen AndAlso App IsNot Nothing AndAlso Not Closing Then
                    Closing = True
                    App.BeginInvoke(New Action(AddressOf App.Close))
                End If
                If Closing AndAlso (App.IsDisposed OrElse Not Application.OpenForms.Cast(Of Form).Contains(App)) Then Return
                If Not Clicked AndAlso App IsNot Nothing AndAlso App.IsHandleCreated Then
                    Dim Item As ToolStripMenuItem = CType(App.Invoke(New Func(Of ToolStripMenuItem)(Function() Host.MenuItem(App, Urn))), ToolStripMenuItem)
                    If Item IsNot Nothing Then
                        Clicked = True
                        App.BeginInvoke(New Action(AddressOf Item.PerformClick))
                    End If
                End If
            Catch ex As InvalidOperationException
                ' the forms changed while they were read: the next round reads them again
            End Try
        End While
        If App IsNot Nothing Then App.BeginInvoke(New Action(AddressOf App.Close))
    End Sub

End Class
