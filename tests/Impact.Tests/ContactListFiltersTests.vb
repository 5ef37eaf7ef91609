Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' The plug-in's lists behind the licence check (its generic view in the host's contact list view, a custom table's
''' view and detail tab), as the host's start joins the plug-in (ActHost.exe in an application domain of its own, as in ImpactTests).
''' </summary>
Public Class ContactListFiltersTests

    Private Shared Function Run(ByVal Job As String, Optional ByVal Data As String = Nothing) As String()
        Return DomainHand.Run(Of ListHand, String())(If(Data, Host.SampleCopy()), Sub(Hand) Hand.Arm(Job), Function(Hand) Hand.Texts)
    End Function

    ''' <summary>
    ''' In the Demo mode, with the contact list view switched on: the view's date filter panel lists the date ranges a
    ''' user picks from, in their order.
    ''' </summary>
    <Fact>
    Public Sub ContactListOffersDateRanges()
        Assert.Equal({"All Dates", "Today", "Tomorrow", "Yesterday"}, Run("contacts").Take(4).ToArray())
    End Sub

    ''' <summary>
    ''' In the Demo mode, on a data file whose City field has a pick list of the cities (as ACT! binds one to a field):
    ''' picked for the contact list's first filter panel, the panel lists the cities, and a click on Riverton's tick (the
    ''' others unticked) narrows the list to its contacts.
    ''' </summary>
    <Fact>
    Public Sub ContactListNarrowsToTheCityTickedInItsFilterPanel()
        Dim Data As String = Host.SampleCopy()
        Dim File As XElement = XElement.Load(Data)
        For Each City As String In {"Springfield", "Riverton", "Lakeside"}
            File.Add(New XElement("PickList", New XElement("ID", Guid.NewGuid()), New XElement("Name", "Cities"), New XElement("Item", City)))
        Next
        File.Elements("Field").First(Function(F) F.Element("Column").Value = "BUSINESS_CITY").Add(New XElement("PickList", "Cities"))
        File.Save(Data)
        Assert.Equal({"Lee Carter", "Sam Ortiz"}, Run("cities", Data))
    End Sub

    ''' <summary>
    ''' In the Demo mode, on a data file with a contact, a company and a group created today: Today picked in the Date
    ''' Range panel of the contact, company and group lists lists only that record (the sample ones were created in 2024),
    ''' All Dates all of them.
    ''' </summary>
    <Fact>
    Public Sub ListsDateRangeTodayListsRecordsCreatedToday()
        Dim Data As String = Host.SampleCopy()
        Dim File As XElement = XElement.Load(Data)
        Dim Created As New XElement("Created", Date.Today.AddHours(9).ToString("s"))
        File.Elements("Contact").Last().AddAfterSelf(New XElement("Contact", New XElement("ID", Guid.NewGuid()), New XElement("FullName", "Jo Today"), Created))
        File.Elements("Company").Last().AddAfterSelf(New XElement("Company", New XElement("ID", Guid.NewGuid()), New XElement("Name", "Today Traders"), Created))
        File.Elements("Group").Last().AddAfterSelf(New XElement("Group", New XElement("ID", Guid.NewGuid()), New XElement("Name", "New Today"), Created))
        File.Save(Data)
        Assert.Equal({"ContactList Today:Jo Today", "ContactList All Dates:6", "CompanyList Today:Today Traders", "CompanyList All Dates:3",
                      "GroupList Today:New Today", "GroupList All Dates:3"}, Run("today", Data))
    End Sub

    ''' <summary>
    ''' In the Demo mode, with the enhanced activity tab on: Lee Carter's row selected in the contact list makes him the
    ''' host's current contact, and the contact detail's Activities tab lists his open activity (his cleared one stays out).
    ''' </summary>
    <Fact>
    Public Sub ContactListSelectionShowsTheContactsActivities()
        Assert.Equal({"Lee Carter", "Follow up on quote"}, Run("lee"))
    End Sub

    ''' <summary>
    ''' In the Demo mode, on a data file with one more call of the user's today: the plug-in's task list shows its Date
    ''' Range panel; Today lists that call, All Dates also the open sample activity (the cleared one stays out).
    ''' </summary>
    <Fact>
    Public Sub TaskListListsTodaysAndAllOpenActivities()
        Dim Data As String = Host.SampleCopy()
        Dim File As XElement = XElement.Load(Data)
        File.Elements("Activity").First().AddAfterSelf(New XElement("Activity", New XElement("ID", Guid.NewGuid()), New XElement("TypeName", "Call"), New XElement("Priority", "High"),
            New XElement("StartTime", Date.Today.AddHours(9)), New XElement("EndTime", Date.Today.AddHours(9.5)), New XElement("Regarding", "Call about samples today"),
            New XElement("IsCleared", False), New XElement("IsTimeless", False), New XElement("OrganizerID", "00000000-0000-0000-0001-000000000001"),
            New XElement("ContactIDs", "00000000-0000-0000-0002-000000000004"), New XElement("RecurCount", 1)))
        File.Save(Data)
        Assert.Equal({"Dates", "Today:Call about samples today", "All Dates:Call about samples today,Follow up on quote"}, Run("tasks", Data))
    End Sub

    ''' <summary>
    ''' In the Demo mode, the contact list's filter group (tiled side by side, as its panel info says) fits its shown
    ''' panels within its width, so that each can be reached.
    ''' </summary>
    <Fact>
    Public Sub ContactListFilterPanelsLieWithinTheirGroup()
        Assert.Equal({"Date Range:True", "Record Manager:True", "Picklist 1:True", "Picklist 2:True", "Lookup:True", "Color Rules:True"}, Run("tiles"))
    End Sub

    ''' <summary>
    ''' In the Demo mode, a click on the tick of the contact list's first colour rule (on by default) turns the rule off, a
    ''' second click on again.
    ''' </summary>
    <Fact>
    Public Sub ColourRuleTickTurnsItsRuleOnAndOff()
        Assert.Equal({"True", "False", "True"}, Run("colours"))
    End Sub

    ''' <summary>
    ''' In the Full mode, View › Toolkit Projects List opens the custom table's view with its default columns (a new
    ''' user's view has no saved layout: the view builds the default one and loads it back).
    ''' </summary>
    <Fact>
    Public Sub CustomTableViewShowsDefaultColumns()
        Assert.Equal({"Record Manager", "Create Date", "Completed"}, Run("custom").Take(3).ToArray())
    End Sub

    ''' <summary>
    ''' In the Full mode a custom table of companies puts its New item under Groups › Companies › its name, and the
    ''' item opens the table's view.
    ''' </summary>
    <Fact>
    Public Sub CompanyTableNewMenuOpensItsView()
        Assert.Equal({"Groups", "Companies", "Projects", "New Projects", "PROJECTS"}, Run("company"))
    End Sub

End Class

''' <summary>
''' A user's hand in the host's application domain: once the host is logged on (its trial nag closed), it goes behind the
''' licence check as LicensedHand does (the plug-in's mode set as a licensed start sets it, its view handlers joined, the
''' list switched on and set back after), shows the contact list or the custom table's view and reads what it lists.
''' </summary>
Public Class ListHand
    Inherits DomainHand

    Public Texts As String()
    Private Job As String

    Public Overloads Sub Arm(ByVal Job As String)
        Me.Job = Job
        Arm()
    End Sub

    Protected Overrides Sub Use(ByVal App As Act.UI.ActApplication)
        Host.Pump(1500)
        Dim Contacts As Boolean = Job = "contacts" OrElse Job = "cities" OrElse Job = "lee" OrElse Job = "colours" OrElse Job = "tiles"
        FindPlugin(App, If(Contacts OrElse Job = "tasks" OrElse Job = "today", "Demo", "Full"))
        If Job = "today" Then
            ' each list shown, each range picked in its Date Range panel's grid (the panel's handler refreshes the list)
            Invoke("AddhandlersToolkit")
            Dim Noted As New List(Of String)
            For Each L In {Tuple.Create(Of Action, String, String)(AddressOf App.UIContactManager.ShowListView, "ContactList", "CONTACT Contact"),
                           Tuple.Create(Of Action, String, String)(AddressOf App.UICompanyManager.ShowListView, "CompanyList", "COMPANY COMPANY"),
                           Tuple.Create(Of Action, String, String)(AddressOf App.UIGroupManager.ShowListView, "GroupList", "GROUP GROUP_NAME")}
                Switch(Value("Preferences"), Value("Preferences").CurrentDatabaseName & ".MasterSwitch.Act.UI.I" & L.Item2 & "View")
                L.Item1.Invoke()
                Host.Pump(500)
                Dim View As Control = Host.Find(App, "usrView" & L.Item2)
                Dim Ranges As Janus.Windows.GridEX.GridEX = CType(Host.Find(View, "GridEX_DateRange"), Janus.Windows.GridEX.GridEX)
                For Each Range As String In {"Today", "All Dates"}
                    Ranges.Row = Enumerable.Range(0, Ranges.RowCount).First(Function(I) CStr(Ranges.GetRow(I).DataRow.Key) = Range)
                    Host.Pump(500)
                    Dim Rows As DataRow() = CType(CType(Host.Find(View, "GridEX"), Janus.Windows.GridEX.GridEX).DataSource, DataTable).Rows.Cast(Of DataRow)().ToArray()
                    Noted.Add(L.Item2 & " " & Range & ":" & If(Range = "Today", String.Join(",", Rows.Select(Function(R) CStr(R(L.Item3)))), CStr(Rows.Length)))
                Next
            Next
            Texts = Noted.ToArray()
            Return
        End If
        If Job = "tasks" Then
            Invoke("AddhandlersToolkit")
            Switch(Value("Preferences"), Value("Preferences").CurrentDatabaseName & ".MasterSwitch.Act.UI.ITaskView")
            App.UIActivityManager.DefaultView()
            Host.Pump(500)
            Dim TaskList As Gallanex.Common.Views.UsrViewTaskList = CType(Host.Find(App, "UsrViewTaskList"), Gallanex.Common.Views.UsrViewTaskList)
            Dim Noted As New List(Of String)
            If Host.Find(TaskList, "uiPanelDates").Visible Then Noted.Add("Dates")
            ' each range picked in the Date Range panel's grid (its handler refreshes the list)
            Dim Ranges As Janus.Windows.GridEX.GridEX = CType(Host.Find(TaskList, "GridEXDateRange"), Janus.Windows.GridEX.GridEX)
            For Each Range As String In {"Today", "All Dates"}
                Ranges.Row = Enumerable.Range(0, Ranges.RowCount).First(Function(I) CStr(Ranges.GetRow(I).Cells("key").Value) = Range)
                Host.Pump(500)
                Noted.Add(Range & ":" & String.Join(",", TaskList.oDSTasks.Tables("Tasks").Rows.Cast(Of DataRow)().Select(Function(R) CStr(R("ACTIVITY Regarding"))).OrderBy(Function(T) T)))
            Next
            Texts = Noted.ToArray()
            Return
        ElseIf Not Contacts Then
            Gallanex.Common.Classes.CustomSubEntity.NewSubEntity(App.ActFramework, "PROJECTS", "Projects", If(Job = "company", Act.Framework.CustomEntities.ParentEntity.Company, Act.Framework.CustomEntities.ParentEntity.Contact), True, "Customer projects", Nothing)
            Invoke("PreferencesSaved")
        Else
            Invoke("AddhandlersToolkit")
        End If
        Switch(Value("Preferences"), Value("Preferences").CurrentDatabaseName & If(Not Contacts, ".MasterSwitch.Gallanex.UI.iCustomView_PROJECTS", ".MasterSwitch.Act.UI.IContactListView"))
        If Job = "lee" Then Switch(Value("PreferencesContactList"), "CurrentView.EnhanceActitityTab")
        If Job = "custom" Then
            Invoke("CustomViewsUpdateUI")
            Host.MenuItem(App, "act-ui://com.act/application/menu/view/PROJECTS").PerformClick()
            Host.Pump(300)
            Dim View As Gallanex.UI.Impact.frmViewGeneric = CType(Value("CurrentfrmViewGeneric"), Gallanex.UI.Impact.frmViewGeneric)
            Dim Grid As Janus.Windows.GridEX.GridEX = CType(Host.Find(View, "usrGridExGeneric"), Gallanex.Common.Views.usrGridExGeneric).GridEX
            Texts = Grid.RootTable.Columns.Cast(Of Janus.Windows.GridEX.GridEXColumn).Select(Function(C) C.Caption).ToArray()
            View.Hide()
        ElseIf Job = "company" Then
            Invoke("CustomViewsUpdateUI")
            Dim Item As ToolStripItem = Host.MenuItem(App, "act-ui://com.act/application/menu/group/company/PROJECTS/New:PROJECTS")
            Dim Names As New List(Of String)
            Dim Level As ToolStripItem = Item
            While Level IsNot Nothing
                Names.Insert(0, Level.Text.Replace("&", ""))
                Level = Level.OwnerItem
            End While
            Item.PerformClick()
            Host.Pump(300)
            Dim View As Gallanex.UI.Impact.frmViewGeneric = CType(Value("CurrentfrmViewGeneric"), Gallanex.UI.Impact.frmViewGeneric)
            If View.Visible Then Names.Add(View.EntityName)
            Texts = Names.ToArray()
            View.Hide()
        Else
            App.UIContactManager.ShowListView()
            Host.Pump(500)
            Dim View As Gallanex.Common.Views.usrViewGeneric = CType(Host.Find(App, "usrViewContactList"), Gallanex.Common.Views.usrViewGeneric)
            Dim Grid As Janus.Windows.GridEX.GridEX = CType(Host.Find(View, "GridEX_DateRange"), Janus.Windows.GridEX.GridEX)
            Texts = Enumerable.Range(0, Grid.RowCount).Select(Function(I) CStr(Grid.GetRow(I).DataRow.Key)).ToArray()
            If Job = "lee" Then
                ' Lee Carter's row selected in the list, then the contact detail view's Activities tab: its list
                Dim List As Janus.Windows.GridEX.GridEX = CType(Host.Find(View, "GridEX"), Janus.Windows.GridEX.GridEX)
                List.Row = Enumerable.Range(0, List.RowCount).First(Function(I) CStr(CType(List.GetRow(I).DataRow, DataRowView)("CONTACT Contact")) = "Lee Carter")
                Host.Pump(300)
                App.UIContactManager.ShowDetailView()
                Dim Tabs As TabControl = CType(Host.Find(App, "Tabs"), TabControl)
                Tabs.SelectedTab = Tabs.TabPages("activitiesTab")
                Host.Pump(1000)
                Dim Tab As Gallanex.UI.Impact.usrTabControlTaskList = CType(Host.Find(App, "usrTaskListTabControlContactDetails"), Gallanex.UI.Impact.usrTabControlTaskList)
                Dim Tasks As DataTable = CType(Tab.CurrentView, Gallanex.Common.Views.UsrViewTaskList).oDSTasks.Tables("Tasks")
                Texts = {App.ApplicationState.CurrentContact.FullName}.Concat(Tasks.Rows.Cast(Of DataRow)().Select(Function(R) CStr(R("ACTIVITY Regarding")))).ToArray()
            ElseIf Job = "cities" Then
                ' City picked for the first filter panel, Riverton alone ticked in its list (then the panel's handler of a changed tick)
                Dim PickLists As ComboBox = CType(Host.Find(View, "cboFilterPickLists1"), ComboBox)
                PickLists.SelectedItem = PickLists.Items.Cast(Of Gallanex.Common.Utilities.Objects.ObjectNamed)().First(Function(I) I.Text = "City")
                Dim Cities As Janus.Windows.GridEX.GridEX = CType(Host.Find(View, "GridEX_Custom1"), Janus.Windows.GridEX.GridEX)
                Cities.UnCheckAllRecords()
                Click(Cities, Cities.GetRows().First(Function(Row) CType(Row.DataRow, Act.Framework.PickLists.PickListItem).Value.ToString() = "Riverton").Position)
                Texts = CType(CType(Host.Find(View, "GridEX"), Janus.Windows.GridEX.GridEX).DataSource, DataTable).Rows.Cast(Of DataRow)().Select(Function(R) CStr(R("CONTACT Contact"))).ToArray()
            ElseIf Job = "tiles" Then
                ' each shown panel of the filter group, and whether it lies within the group
                Dim Group As Janus.Windows.UI.Dock.UIPanelGroup = CType(Host.Find(View, "UiPanelGroup2"), Janus.Windows.UI.Dock.UIPanelGroup)
                Texts = Group.Panels.Cast(Of Janus.Windows.UI.Dock.UIPanelBase)().Where(Function(P) P.Visible).Select(Function(P) P.Text & ":" & Group.ClientRectangle.Contains(P.Bounds).ToString()).ToArray()
            ElseIf Job = "colours" Then
                ' the rule's Enabled as the panel binds it again after each click
                Dim Rules As Janus.Windows.GridEX.GridEX = CType(Host.Find(View, "GridEX_ColorRules"), Janus.Windows.GridEX.GridEX)
                Dim Enabled As New List(Of String) From {CStr(Rules.GetRow(0).DataRow.Enabled)}
                For Each Turn As Integer In {1, 2}
                    Click(Rules, 0)
                    Enabled.Add(CStr(Rules.GetRow(0).DataRow.Enabled))
                Next
                Texts = Enabled.ToArray()
            End If
        End If
    End Sub

    ''' <summary>A click of the mouse on the tick (the first column) of a row of a grid.</summary>
    Private Shared Sub Click(ByVal Grid As Janus.Windows.GridEX.GridEX, ByVal Row As Integer)
        Dim Cell As Drawing.Rectangle = Grid.GetCellDisplayRectangle(Grid.Columns.Cast(Of DataGridViewColumn)().First(Function(C) C.DisplayIndex = 0).Index, Row, False)
        Dim Mouse As New MouseEventArgs(MouseButtons.Left, 1, Cell.X + Cell.Width \ 2, Cell.Y + Cell.Height \ 2, 0)
        For Each Name As String In {"OnMouseDown", "OnMouseUp", "OnMouseClick"}
            GetType(Control).GetMethod(Name, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Grid, {Mouse})
        Next
        Host.Pump(300)
    End Sub

End Class
