Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' What ImpactforACT adds behind its licence check, as the host's start joins it (ActHost.exe in an application domain
''' of its own, as in ImpactTests): its own views in place of the host's lists, its detail tabs, its menus and its
''' navigation groups, its custom tables' menus.
''' </summary>
Public Class LicensedViewsTests

    ''' <summary>The views, windows and activities the hand noted.</summary>
    Private Shared Function Run(ByVal Mode As String, ByVal Job As String, Optional ByVal Data As String = Nothing) As String()()
        Return DomainHand.Run(Of LicensedHand, String()())(If(Data, Host.SampleCopy()), Sub(Hand) Hand.Arm(Mode, Job), Function(Hand) {Hand.Shown.ToArray(), Hand.Windows.ToArray(), Hand.Scheduled.ToArray(), Hand.Listed.ToArray()})
    End Function

    ''' <summary>
    ''' In the Demo mode, with the plug-in's views switched on: each host view shows the plug-in's view in it (the lists
    ''' bind their filter panels' pick lists as they are made: the host stays open), the detail views its activities tab;
    ''' File › Import into custom tables opens the import wizard; Schedule › Call, Meeting and To-Do each schedule one
    ''' activity of their type.
    ''' </summary>
    <Fact>
    Public Sub LicensedViewsReplaceHostViewsAndMenusOpenTheirWindows()
        Dim Noted As String()() = Run("Demo", "views")
        Assert.Equal({"ContactList:usrViewContactList", "CompanyList:usrViewCompanyList", "GroupList:usrViewGroupList",
                      "Calendar:UsrViewCalendar", "TaskList:UsrViewTaskList", "Reports:usrViewReports", "OpportunityList:UsrViewOpportunityList",
                      "ContactDetail:usrTaskListTabControlContactDetails", "CompanyDetail:UsrViewTaskListCompanyDetails",
                      "GroupDetail:UsrViewTaskListGroupDetails"}, Noted(0))
        Assert.Equal({"frmImporter"}, Noted(1))
        Assert.Equal({"Call", "Meeting", "To-do"}, Noted(2))
        ' the lists' rows, read by SQL through ACT!'s OLE DB provider from the sample database; the group list names its groups
        Assert.Equal({"ContactList:5", "CompanyList:2", "GroupList:2", "GroupList Name:Customers,Staff"}, Noted(3))
    End Sub

    ''' <summary>
    ''' In the Demo mode, with the calendar view switched on, on a data file with a call of Alex Reed's today: the calendar
    ''' the plug-in makes shows the call on today's day view, its Types, Priority, Scheduled For and Resources panels get
    ''' their rows, and its date navigator shows the current month.
    ''' </summary>
    <Fact>
    Public Sub CalendarShowsTodaysCallAndFilterRows()
        Dim Data As String = Host.SampleCopy()
        Dim File As XElement = XElement.Load(Data)
        Dim Added As XElement = New XElement(File.Elements("Activity").First())
        Added.Element("ID").Value = Guid.NewGuid().ToString()
        Added.Element("StartTime").Value = Date.Today.AddHours(9).ToString("s")
        Added.Element("EndTime").Value = Date.Today.AddHours(9.5).ToString("s")
        Added.Element("Regarding").Value = "Call about samples today"
        Added.Element("IsAlarmed").Value = "false"
        File.Elements("Activity").Last().AddAfterSelf(Added, New XElement("Resource", New XElement("ID", Guid.NewGuid()), New XElement("Name", "Meeting room")))
        File.Save(Data)
        Dim Noted As String()() = Run("Demo", "calendar", Data)
        Assert.Equal({"09:00-09:30 Call about samples today"}, Noted(2))
        Assert.Equal({"GridEX_Types:3", "GridEX_Priorities:3", "GridEx_Users:3", "GridEX_Resources:1", Date.Today.ToString("yyyy-MM")}, Noted(3))
    End Sub

    ''' <summary>
    ''' In the Full mode a custom table of contacts (switched on) joins the Contacts menu with its New, Modify and Delete
    ''' items and the View menu with its list; the list item and New each open the table's view.
    ''' </summary>
    <Fact>
    Public Sub CustomTableJoinsContactsAndViewMenus()
        Dim Noted As String()() = Run("Full", "custom")
        Assert.Equal({"New Projects", "Modify Projects", "Delete Projects", "Toolkit Projects List:PROJECTS", "New Projects:PROJECTS"}, Noted(0))
    End Sub

    ''' <summary>
    ''' In the Full mode a custom table of contacts (switched on) joins the contact detail view with its tab, which lists
    ''' the current contact's items and not another contact's.
    ''' </summary>
    <Fact>
    Public Sub CustomTableTabJoinsContactDetailWithTheContactsItems()
        Dim Noted As String()() = Run("Full", "tab")
        Assert.Equal({"Projects"}, Noted(0))
        Assert.Equal({"Apollo"}, Noted(3))
    End Sub

    ''' <summary>
    ''' In the Full mode, Contacts › New <table> opens the table's view and its item window; a name typed in the window's
    ''' first field, the window closed: it asks to save (Yes), and the table has one record more.
    ''' </summary>
    <Fact>
    Public Sub NewOnCustomTableOpensItsItemWindowAndSavesTheRecord()
        Dim Noted As String()() = Run("Full", "customnew")
        Assert.Contains("frmSubEntityItemEditGallanex", Noted(1))
        Assert.Equal({"1"}, Noted(2))
    End Sub

    ''' <summary>
    ''' In the Full mode the plug-in adds its navigation groups; Histories, Notes and Relationships each open the generic
    ''' view of their table, and Impact - Start Here! runs the welcome wizard, then the settings window.
    ''' </summary>
    <Fact>
    Public Sub NavigationGroupsOpenTheirViews()
        Dim Noted As String()() = Run("Full", "navigation")
        Assert.Equal({"Histories:Histories", "Notes:Notes", "CONTACT_CONTACT:Relationships", "CreateNewView:"}, Noted(0))
        Assert.Equal({"frmWelcomeWizard", "frmAboutImpact"}, Noted(1))
    End Sub

    ''' <summary>
    ''' In the Impact mode, Tools › the plug-in's item opens the settings window: each of its eight side tabs lies inside
    ''' the tab control (its middle there, where a click reaches it), and no other control of the window lies over the
    ''' Other page's lowest row (Run Report, Auto Refresh).
    ''' </summary>
    <Fact>
    Public Sub SettingsWindowShowsEveryTabAndWholePages()
        Dim Noted As String()() = Run("Impact", "settings")
        Assert.Equal({"About", "Modules", "Tables", "Activities", "Templates", "Math", "Nav Bar", "Other"}, Noted(0))
        Assert.Empty(Noted(3))
    End Sub

    ''' <summary>
    ''' In the Impact mode, the settings window's Math › Create Formula: a name and a result field given in the editor's
    ''' boxes, Save and Close: the Math page lists the formula under that name with that field, and Modify Formula
    ''' reopens it with them.
    ''' </summary>
    <Fact>
    Public Sub FormulaCreatedInSettingsWindowIsListedByNameAndField()
        Dim Noted As String()() = Run("Impact", "formula")
        Assert.Equal({"MARGIN [City]"}, Noted(3))
        Assert.Equal({"MARGIN City"}, Noted(0))
    End Sub

End Class

''' <summary>
''' A user's hand in the host's application domain. Once the host is logged on (its trial nag closed), it goes behind the
''' licence check: the plug-in's mode is set as a licensed start sets it and the plug-in does what that start does
''' (its menus, its view handlers, its preferences read again); the preferences it switches on are set back after.
''' </summary>
Public Class LicensedHand
    Inherits DomainHand

    Public Shown As New List(Of String)
    Public Windows As New List(Of String)
    Public Scheduled As New List(Of String)
    Public Listed As New List(Of String)
    Private Mode, Job As String

    Public Overloads Sub Arm(ByVal Mode As String, ByVal Job As String)
        Me.Mode = Mode
        Me.Job = Job
        Arm()
    End Sub

    Protected Overrides Sub Use(ByVal App As Act.UI.ActApplication)
        ' The windows the plug-in opens modally are noted and closed.
        Dim Closer As New Timer With {.Interval = 200}
        AddHandler Closer.Tick, Sub()
                                    For Each F As Form In Application.OpenForms.Cast(Of Form).ToList()
                                        If F.Visible AndAlso F.TopLevel AndAlso F.GetType().FullName.StartsWith("Gallanex.Common") Then
                                            Windows.Add(F.GetType().Name)
                                            F.Close()
                                        End If
                                    Next
                                End Sub
        Try
            ' The plug-in finds the navigation bar on its timer's first tick after the logon.
            Host.Pump(1500)
            FindPlugin(App, Mode)
            Closer.Start()
            If Job = "views" Then
                Invoke("AddMenus")
                Invoke("AddhandlersToolkit")
                Dim Preferences As Gallanex.Common.Classes.Preferences_Impact = CType(Value("Preferences"), Gallanex.Common.Classes.Preferences_Impact)
                For Each V As String In {"IContactListView", "ICompanyListView", "IGroupListView", "ICalendarView", "ITaskView", "IReportListView", "IOpportunityView"}
                    Switch(Preferences, Preferences.CurrentDatabaseName & ".MasterSwitch.Act.UI." & V)
                Next
                For Each P As String In {"PreferencesContactList", "PreferencesCompanyList", "PreferencesGroupList"}
                    Switch(Value(P), "CurrentView.EnhanceActitityTab")
                Next
                Dim Views As New Dictionary(Of String, Tuple(Of Action, String)) From {
                    {"ContactList", Tuple.Create(Of Action, String)(AddressOf App.UIContactManager.ShowListView, "usrViewContactList")},
                    {"CompanyList", Tuple.Create(Of Action, String)(AddressOf App.UICompanyManager.ShowListView, "usrViewCompanyList")},
                    {"GroupList", Tuple.Create(Of Action, String)(AddressOf App.UIGroupManager.ShowListView, "usrViewGroupList")},
                    {"Calendar", Tuple.Create(Of Action, String)(Sub() App.UIActivityManager.ShowCalendarDay(""), "UsrViewCalendar")},
                    {"TaskList", Tuple.Create(Of Action, String)(AddressOf App.UIActivityManager.DefaultView, "UsrViewTaskList")},
                    {"Reports", Tuple.Create(Of Action, String)(AddressOf App.UIReportManager.ShowView, "usrViewReports")},
                    {"OpportunityList", Tuple.Create(Of Action, String)(AddressOf App.UIOpportunityManager.ShowListView, "UsrViewOpportunityList")},
                    {"ContactDetail", Tuple.Create(Of Action, String)(AddressOf App.UIContactManager.ShowDetailView, "usrTaskListTabControlContactDetails")},
                    {"CompanyDetail", Tuple.Create(Of Action, String)(AddressOf App.UICompanyManager.ShowDetailView, "UsrViewTaskListCompanyDetails")},
                    {"GroupDetail", Tuple.Create(Of Action, String)(AddressOf App.UIGroupManager.ShowDetailView, "UsrViewTaskListGroupDetails")}}
                For Each V In Views
                    V.Value.Item1.Invoke()
                    Host.Pump(300)
                    Dim Own As Control = Host.Find(App, V.Value.Item2)
                    If Own IsNot Nothing AndAlso Not Own.IsDisposed Then Shown.Add(V.Key & ":" & Own.Name)
                    Dim List As Gallanex.Common.Views.usrGridExGeneric = If(Own Is Nothing, Nothing, TryCast(Host.Find(Own, "usrGridExGeneric"), Gallanex.Common.Views.usrGridExGeneric))
                    If List IsNot Nothing AndAlso TypeOf List.GridEX.DataSource Is DataTable Then Listed.Add(V.Key & ":" & CType(List.GridEX.DataSource, DataTable).Rows.Count)
                    ' the group list's name column (its default layout names the field GROUP_NAME, ACT!'s alias of Group Name)
                    Dim Name As Janus.Windows.GridEX.GridEXColumn = If(List Is Nothing OrElse V.Key <> "GroupList", Nothing, List.GridEX.RootTable.Columns.Cast(Of Janus.Windows.GridEX.GridEXColumn).FirstOrDefault(Function(C) C.Visible AndAlso C.Caption = "Name"))
                    If Name IsNot Nothing Then Listed.Add(V.Key & " Name:" & String.Join(",", Enumerable.Range(0, List.GridEX.RowCount).Select(Function(I) CStr(CType(List.GridEX.GetRow(I).DataRow, DataRowView)(Name.DataMember)))))
                Next
                Host.MenuItem(App, "act-ui://com.act/application/menu/file/ImportIntoCustomTables").PerformClick()
                Host.Pump(500)
                Dim Activities = Function() App.ActFramework.Activities.GetActivitiesForContact(App.ApplicationState.CurrentContact).Cast(Of Act.Framework.Activities.Activity)()
                Dim Before = Activities().Select(Function(A) A.ActivityId).ToList()
                For Each Item As String In {"call", "meeting", "todo"}
                    Host.MenuItem(App, "act-ui://com.act/application/menu/schedule/" & Item).PerformClick()
                    Scheduled.AddRange(Activities().Where(Function(A) Not Before.Contains(A.ActivityId)).Select(Function(A) A.Type.Name))
                    Before = Activities().Select(Function(A) A.ActivityId).ToList()
                Next
            ElseIf Job = "calendar" Then
                Invoke("AddhandlersToolkit")
                Switch(Value("Preferences"), Value("Preferences").CurrentDatabaseName & ".MasterSwitch.Act.UI.ICalendarView")
                App.UIActivityManager.ShowCalendarDay("")
                Host.Pump(300)
                Dim Calendar As Control = Host.Find(App, "UsrViewCalendar")
                Dim Schedule As Janus.Windows.Schedule.Schedule = CType(Host.Find(Calendar, "Schedule1"), Janus.Windows.Schedule.Schedule)
                Scheduled.AddRange(Schedule.GetAppointmentsFromDate(Schedule.Date).Select(Function(A) A.StartTime.ToString("HH:mm") & "-" & A.EndTime.ToString("HH:mm") & " " & A.Text))
                For Each Grid As String In {"GridEX_Types", "GridEX_Priorities", "GridEx_Users", "GridEX_Resources"}
                    Listed.Add(Grid & ":" & CType(Host.Find(Calendar, Grid), Janus.Windows.GridEX.GridEX).RowCount)
                Next
                Listed.Add(CType(Host.Find(Calendar, "calendar1"), MonthCalendar).GetDisplayRange(True).Start.ToString("yyyy-MM"))
            ElseIf Job = "custom" Then
                Gallanex.Common.Classes.CustomSubEntity.NewSubEntity(App.ActFramework, "PROJECTS", "Projects", Act.Framework.CustomEntities.ParentEntity.Contact, True, "Customer projects", Nothing)
                Invoke("PreferencesSaved")
                Switch(Value("Preferences"), Value("Preferences").CurrentDatabaseName & ".MasterSwitch.Gallanex.UI.iCustomView_PROJECTS")
                Invoke("CustomViewsUpdateUI")
                Dim Table As ToolStripMenuItem = Host.MenuItem(App, "act-ui://com.act/application/menu/contact/PROJECTS")
                Shown.AddRange(Table.DropDownItems.Cast(Of ToolStripItem).Select(Function(I) I.Text))
                For Each Item As ToolStripMenuItem In {Host.MenuItem(App, "act-ui://com.act/application/menu/view/PROJECTS"), CType(Table.DropDownItems(0), ToolStripMenuItem)}
                    Item.PerformClick()
                    Host.Pump(300)
                    Dim View As Gallanex.UI.Impact.frmViewGeneric = CType(Value("CurrentfrmViewGeneric"), Gallanex.UI.Impact.frmViewGeneric)
                    Shown.Add(Item.Text & ":" & If(View IsNot Nothing AndAlso View.Visible AndAlso View.Parent Is App, View.EntityName, ""))
                    If View IsNot Nothing Then View.Hide()
                Next
            ElseIf Job = "tab" Then
                Gallanex.Common.Classes.CustomSubEntity.NewSubEntity(App.ActFramework, "PROJECTS", "Projects", Act.Framework.CustomEntities.ParentEntity.Contact, True, "Customer projects", Nothing)
                ' A project of the current contact's and one of another contact's, by their IDs.
                Dim Projects As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
                For Each Item In {Tuple.Create(App.ApplicationState.CurrentContact, "Apollo"), Tuple.Create(App.ActFramework.Contacts.GetContacts().Cast(Of Act.Framework.Contacts.Contact).First(Function(C) C.ID <> App.ApplicationState.CurrentContact.ID), "Gemini")}
                    Dim Project As Gallanex.Common.Classes.CustomSubEntityGallanex = Gallanex.Common.Classes.CustomSubEntity.SubEntityItemAdd(App.ActFramework, "PROJECTS", App.ActFramework.Contacts.GetContactAsContactList(Item.Item1), Nothing, Item.Item2)
                    Project.Update()
                    Projects(Project.ID.ToString()) = Item.Item2
                Next
                Invoke("PreferencesSaved")
                Switch(Value("Preferences"), Value("Preferences").CurrentDatabaseName & ".MasterSwitch.Gallanex.UI.iCustomView_PROJECTS")
                App.UIContactManager.ShowDetailView()
                Invoke("CustomViewsUpdateUI")
                Dim Tabs As TabControl = CType(Host.Find(App, "Tabs"), TabControl)
                Dim Page As TabPage = Tabs.TabPages("PROJECTS_GallanexCustomTab")
                If Page IsNot Nothing Then
                    Shown.Add(Page.Text)
                    Tabs.SelectedTab = Page
                    Host.Pump(1000)
                    Dim Grid As Janus.Windows.GridEX.GridEX = CType(Host.Find(Page, "usrGridExGeneric"), Gallanex.Common.Views.usrGridExGeneric).GridEX
                    Listed.AddRange(Enumerable.Range(0, Grid.RowCount).Select(Function(I) Projects(CType(Grid.GetRow(I).DataRow, DataRowView)("PROJECTS PROJECTSID").ToString())))
                End If
            ElseIf Job = "customnew" Then
                ' A table named as its folder's case-insensitive lookups name it ("Projects"): see the README.
                Gallanex.Common.Classes.CustomSubEntity.NewSubEntity(App.ActFramework, "Projects", "Projects", Act.Framework.CustomEntities.ParentEntity.Contact, True, "Customer projects", Nothing)
                Invoke("PreferencesSaved")
                Switch(Value("Preferences"), Value("Preferences").CurrentDatabaseName & ".MasterSwitch.Gallanex.UI.iCustomView_Projects")
                Invoke("CustomViewsUpdateUI")
                Dim Records = Function() Gallanex.Common.Classes.CustomSubEntity.GetEntityManager(App.ActFramework, "Projects").GetCustomEntities(Nothing, Nothing).Count
                Dim Before As Integer = Records()
                Closer.Stop()
                Host.OnWindows("frmSubEntityItemEditGallanex", New Action(Of Form)(Sub(F)
                                                                                      Windows.Add(F.GetType().Name)
                                                                                      F.Controls.Find("TextBoxGallanex1", True).First().Text = "Apollo"
                                                                                      F.Close()
                                                                                  End Sub))
                Answer = DialogResult.Yes
                Host.MenuItem(App, "act-ui://com.act/application/menu/contact/Projects/New:Projects").PerformClick()
                Answer = DialogResult.No
                Closer.Start()
                Scheduled.Add(CStr(Records() - Before))
            ElseIf Job = "settings" OrElse Job = "formula" Then
                Closer.Stop()
                Dim Item = Function(F As Form, Name As String) F.GetType().GetProperty(Name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(F)
                ' The editor: a user's hand types only into the boxes it can see (the name box upper-cases what is typed).
                Dim Give As Action(Of Form) = Sub(F)
                                                  Dim Box As Control = Host.Find(F, "txtName")
                                                  Dim Field As ComboBox = CType(Host.Find(F, "cboContactFields"), ComboBox)
                                                  If Box.Visible Then Box.Text = "MARGIN"
                                                  If Field.Visible Then Field.SelectedIndex = Field.FindStringExact("City")
                                                  Item(F, "bbSaveAndClose").PerformClick()
                                              End Sub
                Dim Reopened As Action(Of Form) = Sub(F)
                                                      Shown.Add(Host.Find(F, "txtName").Text & " " & Host.Find(F, "cboContactFields").Text)
                                                      F.Close()
                                                  End Sub
                Host.OnWindows("frmAboutImpact", New Action(Of Form)(Sub(F)
                                                                        Dim Tabs As TabControl = CType(Host.Find(F, "XtraTabControl1"), TabControl)
                                                                        If Job = "settings" Then
                                                                            For I As Integer = 0 To Tabs.TabCount - 1
                                                                                Dim R As Drawing.Rectangle = Tabs.GetTabRect(I)
                                                                                If Tabs.ClientRectangle.Contains(R.X + R.Width \ 2, R.Y + R.Height \ 2) Then Shown.Add(Tabs.TabPages(I).Text.Trim())
                                                                            Next
                                                                            Tabs.SelectedTab = Tabs.TabPages("TabOther")
                                                                            Dim Lowest As Control = Tabs.SelectedTab.Controls.Cast(Of Control).Where(Function(C) C.Visible).OrderBy(Function(C) C.Bottom).Last()
                                                                            Dim Bottom As Integer = F.PointToClient(Tabs.SelectedTab.PointToScreen(New Drawing.Point(0, Lowest.Bottom))).Y
                                                                            Listed.AddRange(F.Controls.Cast(Of Control).Where(Function(C) C IsNot Tabs AndAlso C.Visible AndAlso C.Top < Bottom).Select(Function(C) C.Name & " over " & Lowest.Name))
                                                                        Else
                                                                            Tabs.SelectedTab = Tabs.TabPages("TabMath")
                                                                            CType(Host.Find(F, "UiBtnMathNew"), Button).PerformClick()
                                                                            Dim Grid As Janus.Windows.GridEX.GridEX = CType(Host.Find(F, "GridEX_MathFunctions"), Janus.Windows.GridEX.GridEX)
                                                                            Listed.AddRange(Enumerable.Range(0, Grid.RowCount).Select(Function(I) CType(Grid.GetRow(I).DataRow, DataRowView)).Select(Function(R) R("Name").ToString() & " " & R("ResultField").ToString()))
                                                                            Grid.Row = 0
                                                                            CType(Host.Find(F, "UiBtnMathEdit"), Button).PerformClick()
                                                                        End If
                                                                        F.Close()
                                                                    End Sub), "frmMathFunctionEdit", Give, "frmMathFunctionEdit", Reopened)
                Host.MenuItem(App, "act-ui://com.act/application/menu/tools/IMPMenu").PerformClick()
            Else
                Invoke("PreferencesSaved")
                Dim Bar As Object = Value("_UltraExplorerBar")
                For Each Group As Object In CType(Bar.Groups, IEnumerable).Cast(Of Object)().Where(Function(G) TypeOf G.Tag Is Gallanex.Common.Classes.Objects.ObjectNamed).ToList()
                    ' The plug-in's GroupClick handler, as the bar raises it for the group's button (the stand-in host's own
                    ' handler, joined first, reads every group's tag as a command's URN and fails on the plug-in's groups).
                    Invoke("ImpactNavBar_GroupClick", {Bar, Activator.CreateInstance(Bar.GetType().Assembly.GetType("Infragistics.Win.UltraWinExplorerBar.GroupEventArgs"), Group)})
                    Host.Pump(300)
                    Dim View As Gallanex.UI.Impact.frmViewGeneric = CType(Value("CurrentfrmViewGeneric"), Gallanex.UI.Impact.frmViewGeneric)
                    Shown.Add(CStr(Group.Key).Substring(CStr(Group.Key).LastIndexOf("/") + 1) & ":" & If(View IsNot Nothing AndAlso View.Visible AndAlso View.Parent Is App, View.EntityName, ""))
                    If View IsNot Nothing Then View.Hide()
                Next
            End If
        Finally
            Closer.Stop()
        End Try
    End Sub

End Class
