Imports System.IO
Imports System.Reflection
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
        Dim Urn As String = "act-ui://com.act/application/menu/tools/IMPMenu"
        Dim Noted As Boolean() = DomainHand.Run(Of HostHand, Boolean())(Host.SampleCopy(), Sub(Hand) Hand.Arm(Urn, "frmAboutImpact"), Function(Hand) {Hand.Clicked, Hand.Seen})
        Assert.True(Noted(0), "no Tools menu item " & Urn)
        Assert.True(Noted(1), "the menu item opened no settings window")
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
        Try
            Try
                Service.Start()
            Catch ex As Exception
                ' the port is taken by another start's stand-in, which answers as this one does
            End Try
            Assert.Equal("alex@example.com", DomainHand.Run(Of HostHand, String)(Host.SampleCopy(), Sub(Hand)
                                                                                                    Hand.Register = True
                                                                                                    Hand.Label = "lblemail"
                                                                                                    Hand.Arm("act-ui://com.act/application/menu/tools/IMPMenu", "frmAboutImpact")
                                                                                                End Sub, Function(Hand) Hand.LabelText))
            ' A registered trial, not a licence: the record keeps no serial number.
            Dim Record As New DataSet()
            Record.ReadXml(Records(0))
            Assert.Equal("", Record.Tables(0).Rows(0)("SerialNumber"))
        Finally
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

    ''' <summary>
    ''' A double click on a saved lookup's row of the bar opens the host's advanced query with its criteria, once.
    ''' </summary>
    <Fact>
    Public Sub NavigationBarDoubleClickOpensQueryOnce()
        Using App As Act.UI.ActApplication = LoggedOn(Host.SampleCopy())
            Dim Queries As String = Path.Combine(App.ActFramework.SupplementalFileManager.Workgroup.Path.ToString(), "Queries")
            Directory.CreateDirectory(Queries)
            File.WriteAllText(Path.Combine(Queries, "Hot Prospects.QRY"), "<lookup><criteria Column=""City"" Operator=""Contains"" Value=""a"" /></lookup>")
            Dim Bar As New Gallanex.UI.Impact.usrNavigationGallanex(App, App.ActFramework)
            CType(Member(Bar, "UiTPQueries"), Janus.Windows.UI.Tab.UITabPage).TabVisible = True
            App.Controls.Add(Bar)
            Bar.BringToFront()
            Host.Pump(300)
            Dim Grid As Janus.Windows.GridEX.GridEX = CType(Host.Find(Bar, "GridEX_FilesDataRules"), Janus.Windows.GridEX.GridEX)
            Dim Index As Integer = Enumerable.Range(0, Grid.RowCount).Select(Function(I) CStr(Grid.GetRow(I).DataRow.Key)).ToList().IndexOf("Hot Prospects")
            Assert.True(Index >= 0)
            Grid.Row = Index
            Dim Opened As Integer = 0
            Dim Cancel As New Action(Of Form)(Sub(F)
                                                  If F.Text = "Advanced Query" Then Opened += 1
                                                  F.DialogResult = DialogResult.Cancel
                                              End Sub)
            Using Host.OnWindows("System.Windows.Forms.Form", Cancel, "System.Windows.Forms.Form", Cancel)
                GetType(Control).GetMethod("OnDoubleClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Grid, {EventArgs.Empty})
            End Using
            Assert.Equal(1, Opened)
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
            Using Host.OnWindows("frmPhoneTextMessage", New Action(Of Form)(Sub(F)
                                                                                Host.Find(F, "txtMessage").Text = "Running late, there at ten."
                                                                                CType(Host.Find(F, "btnSend"), Button).PerformClick()
                                                                            End Sub),
                                 "MessageBox", DialogResult.OK)
                Assert.Equal(DialogResult.OK, Window.ShowDialog(App))
            End Using
            Dim After = App.ActFramework.Histories.GetHistories(Nothing, Contact).Cast(Of Act.Framework.Histories.History).ToList()
            Assert.Equal(Before + 1, After.Count)
            Assert.Contains(After, Function(H) H.Regarding = "Text message to 555-0100" AndAlso H.Details.Contains("there at ten"))
        End Using
    End Sub

End Class

''' <summary>
''' A user's hand in the host's application domain (the host's program runs there): on a thread of its own it watches
''' the windows that open; it closes the trial's nag window (leaving the trial unregistered) and the AI plug-in's error
''' report, answers message boxes (No before the logon, Answer after it) and, once the host is logged on, runs Use on
''' the host's thread, noting its failure, then closes the host.
''' </summary>
Public MustInherit Class DomainHand
    Inherits MarshalByRefObject

    Public Failure As String
    Protected App As Act.UI.ActApplication
    Protected Started As Boolean
    Protected Answer As DialogResult = DialogResult.No
    ''' <summary>The Impact plug-in the host joined, once FindPlugin found it.</summary>
    Protected Plugin As Gallanex.UI.Impact.ImpactforACT
    ''' <summary>What sets back the preferences Switch switched on, after Use.</summary>
    Protected Restore As New List(Of Action)

    ''' <summary>
    ''' ActHost.exe's start on the data in an application domain of its own (see PluginMenuOpensSettingsWindow), with a
    ''' hand of the type armed by Arm: the host must close and the hand note no failure; Read reads what it noted.
    ''' </summary>
    Friend Shared Function Run(Of THand As DomainHand, TResult)(ByVal Data As String, ByVal Arm As Action(Of THand), ByVal Read As Func(Of THand, TResult)) As TResult
        Dim Domain As AppDomain = AppDomain.CreateDomain("ActHost", Nothing, AppDomain.CurrentDomain.SetupInformation)
        Try
            Dim Hand As THand = CType(Domain.CreateInstanceAndUnwrap(GetType(THand).Assembly.FullName, GetType(THand).FullName), THand)
            Arm(Hand)
            Dim Program As New Threading.Thread(Sub() Domain.ExecuteAssembly(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ActHost.exe"), {Data, "Alex Reed"}))
            Program.SetApartmentState(Threading.ApartmentState.STA)
            Program.Start()
            Assert.True(Program.Join(90000), "the host did not close")
            Assert.Null(Hand.Failure)
            Return Read(Hand)
        Finally
            AppDomain.Unload(Domain)
        End Try
    End Function

    Public Sub Arm()
        Dim Worker As New Threading.Thread(AddressOf Watch) With {.IsBackground = True}
        Worker.Start()
    End Sub

    Private Sub Watch()
        Dim Until As Date = Now.AddSeconds(80)
        While Now < Until
            Threading.Thread.Sleep(200)
            Try
                For Each F As Form In Application.OpenForms.Cast(Of Form).ToList()
                    If F.Visible AndAlso TypeOf F Is Act.UI.ActApplication Then
                        App = CType(F, Act.UI.ActApplication)
                    ElseIf F.Visible Then
                        OnWindow(F, F.GetType().FullName)
                    End If
                Next
                If Round() Then Return
            Catch ex As InvalidOperationException
                ' the forms changed while they were read: the next round reads them again
            End Try
        End While
        TimeUp()
    End Sub

    ''' <summary>A window open beside the host's, by its type's full name.</summary>
    Protected Overridable Sub OnWindow(ByVal F As Form, ByVal Name As String)
        If Name.Contains("frmNagRegistration") Then
            F.BeginInvoke(New Action(Sub() Host.CloseNag(F)))
        ElseIf Name.Contains("MessageBox") Then
            F.BeginInvoke(New Action(Sub() F.DialogResult = If(Started, Answer, DialogResult.No)))
        ElseIf Name.Contains("frmAiError") Then
            ' the AI plug-in's report of the view shown again (it reads the former view's splitter)
            F.BeginInvoke(New Action(AddressOf F.Close))
        End If
    End Sub

    ''' <summary>After each look at the windows: the logon ends with the host's first view. True: the watch ends.</summary>
    Protected Overridable Function Round() As Boolean
        If Not Started AndAlso App IsNot Nothing AndAlso App.IsHandleCreated AndAlso App.CurrentView IsNot Nothing Then
            Started = True
            App.BeginInvoke(New Action(Sub()
                                           Try
                                               Use(App)
                                           Catch ex As Exception
                                               Failure = ex.ToString()
                                           Finally
                                               For Each R As Action In Restore
                                                   R()
                                               Next
                                           End Try
                                           App.BeginInvoke(New Action(AddressOf App.Close))
                                       End Sub))
        End If
        Return False
    End Function

    Protected Overridable Sub Use(ByVal App As Act.UI.ActApplication)
    End Sub

    Protected Overridable Sub TimeUp()
    End Sub

    ''' <summary>Behind the licence check: the plug-in found (its handler of the logon) and its mode set as a licensed start sets it.</summary>
    Protected Sub FindPlugin(ByVal App As Act.UI.ActApplication, Optional ByVal Mode As String = Nothing)
        Dim Logon As [Delegate] = CType(GetType(Act.UI.ActApplication).GetField("AfterLogon", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(App), [Delegate])
        Plugin = CType(Logon.GetInvocationList().Select(Function(D) D.Target).First(Function(O) TypeOf O Is Gallanex.UI.Impact.ImpactforACT), Gallanex.UI.Impact.ImpactforACT)
        Dim ProductMode As FieldInfo = CType(Member("ProductMode"), FieldInfo)
        If Mode IsNot Nothing Then ProductMode.SetValue(Plugin, [Enum].Parse(ProductMode.FieldType, Mode))
    End Sub

    ''' <summary>A preference (Key of P, one of the plug-in's preferences objects) switched on; it is set back after Use.</summary>
    Protected Sub Switch(ByVal P As Object, ByVal Key As String)
        Dim Was As String = CStr(P.GetValue(Key))
        P.SetValue(Key, "TRUE")
        Restore.Add(Sub() P.SetValue(Key, Was))
    End Sub

    ''' <summary>The plug-in's e-mail templates list, read as empty (no EmailTemplates.xml ships).</summary>
    Protected Shared Sub NoEmailTemplates()
        If Gallanex.UI.Impact.ImpactforACT.oDSEmailTemplates.Tables("EmailTemplates") IsNot Nothing Then Return
        Dim Templates As New System.Data.DataTable("EmailTemplates")
        For Each Column As String In {"Guid", "EmailTemplateTitle", "EmailTemplateLocation", "EmailTemplateType"}
            Templates.Columns.Add(Column)
        Next
        Gallanex.UI.Impact.ImpactforACT.oDSEmailTemplates.Tables.Add(Templates)
    End Sub

    Protected Shared Function Member(ByVal Name As String) As MemberInfo
        Return GetType(Gallanex.UI.Impact.ImpactforACT).GetMember(Name, BindingFlags.Instance Or BindingFlags.Static Or BindingFlags.NonPublic).First()
    End Function

    Protected Function Value(ByVal Name As String) As Object
        Return CType(Member(Name), FieldInfo).GetValue(Plugin)
    End Function

    Protected Sub Invoke(ByVal Name As String, ByVal ParamArray Args() As Object)
        CType(Member(Name), MethodInfo).Invoke(Plugin, Args)
    End Sub

End Class

''' <summary>
''' A user's hand in the host's application domain: it clicks a menu item once the host is logged on, and closes the
''' window that item opens, then the host.
''' </summary>
Public Class HostHand
    Inherits DomainHand

    Public Urn As String
    Public Clicked As Boolean
    Public Seen As Boolean
    ''' <summary>Set: the nag window is closed as it is, which registers the trial (else it is left unregistered).</summary>
    Public Register As Boolean
    ''' <summary>Set: the text of this control of the window is noted in LabelText.</summary>
    Public Label As String
    Public LabelText As String
    Private Window As String
    Private Returned, Closing As Boolean

    Public Overloads Sub Arm(ByVal Urn As String, ByVal Window As String)
        Me.Urn = Urn
        Me.Window = Window
        Arm()
    End Sub

    Protected Overrides Sub OnWindow(ByVal F As Form, ByVal Name As String)
        If Register AndAlso Name.Contains("frmNagRegistration") Then
            F.BeginInvoke(New Action(AddressOf F.Close))
        ElseIf Name.Contains(Window) Then
            Seen = True
            If Label IsNot Nothing AndAlso LabelText Is Nothing Then LabelText = CStr(F.Invoke(New Func(Of String)(Function() Host.Find(F, Label).Text)))
            F.BeginInvoke(New Action(AddressOf F.Close))
        Else
            MyBase.OnWindow(F, Name)
        End If
    End Sub

    Protected Overrides Function Round() As Boolean
        ' Once the window was seen and the click that opened it has returned (the window's modal loop ended: the host
        ' closed within that loop ends that loop, not the host's), the host is closed; dialogs it shows on closing are
        ' answered too.
        If Seen AndAlso Returned AndAlso App IsNot Nothing AndAlso Not Closing Then
            Closing = True
            App.BeginInvoke(New Action(AddressOf App.Close))
        End If
        If Closing AndAlso (App.IsDisposed OrElse Not Application.OpenForms.Cast(Of Form).Contains(App)) Then Return True
        ' The menu is clicked once the host is logged on (its first view shown), as a user does: a click queued while a
        ' plug-in's logon window was open would run within that window's loop.
        If Not Clicked AndAlso App IsNot Nothing AndAlso App.IsHandleCreated AndAlso App.CurrentView IsNot Nothing Then
            Dim Item As ToolStripMenuItem = CType(App.Invoke(New Func(Of ToolStripMenuItem)(Function() Host.MenuItem(App, Urn))), ToolStripMenuItem)
            If Item IsNot Nothing Then
                Clicked = True
                App.BeginInvoke(New Action(Sub()
                                               Item.PerformClick()
                                               Returned = True
                                           End Sub))
            End If
        End If
        Return False
    End Function

    Protected Overrides Sub TimeUp()
        If App IsNot Nothing Then App.BeginInvoke(New Action(AddressOf App.Close))
    End Sub

End Class
