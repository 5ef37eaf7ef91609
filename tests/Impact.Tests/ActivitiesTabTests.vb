Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' The contact detail's Activities tab as the plug-in makes it (037's usrTabControlTaskList), behind the licence check, as
''' the host's start joins the plug-in (ActHost.exe in an application domain of its own, as in ImpactTests).
''' </summary>
Public Class ActivitiesTabTests

    ''' <summary>
    ''' In the Demo mode, with the enhanced activity tab on, on a data file where Pat Nguyen's activities are scheduled for
    ''' the user (the tab's Scheduled For filter starts with the user alone): Lee Carter's row selected in the contact list,
    ''' then the detail view's Activities tab lists his open activity; Pat Nguyen's row selected after, the tab lists hers.
    ''' </summary>
    <Fact>
    Public Sub ActivitiesTabFollowsTheCurrentContact()
        Dim Data As String = Host.SampleCopy()
        Dim File As XElement = XElement.Load(Data)
        For Each Activity As XElement In File.Elements("Activity").Where(Function(A) A.Element("ContactIDs").Value.EndsWith("0002-000000000005"))
            Activity.Element("OrganizerID").Value = "00000000-0000-0000-0001-000000000001"
        Next
        File.Save(Data)
        Assert.Equal({"Lee Carter:Follow up on quote", "Pat Nguyen:Quarterly review,Renewal call"},
                     DomainHand.Run(Of TabHand, String())(Data, Sub(Hand) Hand.Arm(), Function(Hand) Hand.Texts))
    End Sub

    ''' <summary>
    ''' The company detail's Activities tab (the plug-in's UsrViewTaskList in Detailed/CompanyDetails), with the enhanced
    ''' activity tab on, on a data file where Pat Nguyen works for Northwind Tools and her activities are scheduled for the
    ''' user: Blue Harbor Foods shown, the tab lists Lee Carter's open activity; Northwind Tools shown in the open detail
    ''' view after, the tab lists Pat Nguyen's.
    ''' </summary>
    <Fact>
    Public Sub CompanyActivitiesTabFollowsTheCurrentCompany()
        Dim Data As String = Host.SampleCopy()
        Dim File As XElement = XElement.Load(Data)
        File.Elements("Contact").First(Function(C) C.Element("FullName").Value = "Pat Nguyen").Element("COMPANYNAME").Value = "Northwind Tools"
        For Each Activity As XElement In File.Elements("Activity").Where(Function(A) A.Element("ContactIDs").Value.EndsWith("0002-000000000005"))
            Activity.Element("OrganizerID").Value = "00000000-0000-0000-0001-000000000001"
        Next
        File.Save(Data)
        Assert.Equal({"Blue Harbor Foods:Follow up on quote", "Northwind Tools:Quarterly review,Renewal call"},
                     DomainHand.Run(Of CompanyTabHand, String())(Data, Sub(Hand) Hand.Arm(), Function(Hand) Hand.Texts))
    End Sub

End Class

''' <summary>
''' A user's hand in the host's application domain: behind the licence check (as ListHand), each contact's row selected
''' in the contact list, then the contact detail view's Activities tab read.
''' </summary>
Public Class TabHand
    Inherits DomainHand

    Public Texts As String()

    Protected Overrides Sub Use(ByVal App As Act.UI.ActApplication)
        Host.Pump(1500)
        FindPlugin(App, "Demo")
        Invoke("AddhandlersToolkit")
        Switch(Value("Preferences"), Value("Preferences").CurrentDatabaseName & ".MasterSwitch.Act.UI.IContactListView")
        Switch(Value("PreferencesContactList"), "CurrentView.EnhanceActitityTab")
        Dim Noted As New List(Of String)
        For Each Name As String In {"Lee Carter", "Pat Nguyen"}
            App.UIContactManager.ShowListView()
            Host.Pump(500)
            Dim List As Janus.Windows.GridEX.GridEX = CType(Host.Find(Host.Find(App, "usrViewContactList"), "GridEX"), Janus.Windows.GridEX.GridEX)
            List.Row = Enumerable.Range(0, List.RowCount).First(Function(I) CStr(CType(List.GetRow(I).DataRow, DataRowView)("CONTACT Contact")) = Name)
            Host.Pump(300)
            App.UIContactManager.ShowDetailView()
            Dim Tabs As TabControl = CType(Host.Find(App, "Tabs"), TabControl)
            Tabs.SelectedTab = Tabs.TabPages("activitiesTab")
            Host.Pump(1000)
            Dim Tab As Gallanex.UI.Impact.usrTabControlTaskList = CType(Host.Find(App, "usrTaskListTabControlContactDetails"), Gallanex.UI.Impact.usrTabControlTaskList)
            Noted.Add(App.ApplicationState.CurrentContact.FullName & ":" & Listed(CType(Tab.CurrentView, Gallanex.Common.Views.UsrViewTaskList)))
        Next
        Texts = Noted.ToArray()
    End Sub

    ''' <summary>The regarding of the activities a task list lists, in order, comma-separated.</summary>
    Friend Shared Function Listed(ByVal TaskList As Gallanex.Common.Views.UsrViewTaskList) As String
        Return String.Join(",", TaskList.oDSTasks.Tables("Tasks").Rows.Cast(Of DataRow)().Select(Function(R) CStr(R("ACTIVITY Regarding"))).OrderBy(Function(T) T))
    End Function

End Class

''' <summary>
''' A user's hand in the host's application domain: behind the licence check, each company shown in the company detail
''' view (the first shows the view, the second is shown in it), the view's Activities tab read.
''' </summary>
Public Class CompanyTabHand
    Inherits DomainHand

    Public Texts As String()

    Protected Overrides Sub Use(ByVal App As Act.UI.ActApplication)
        Host.Pump(1500)
        FindPlugin(App, "Demo")
        Invoke("AddhandlersToolkit")
        Switch(Value("PreferencesCompanyList"), "CurrentView.EnhanceActitityTab")
        Dim Noted As New List(Of String)
        For Each Name As String In {"Blue Harbor Foods", "Northwind Tools"}
            App.UICompanyManager.ShowCompany(App.ActFramework.Companies.GetCompanies().Cast(Of Act.Framework.Companies.Company)().First(Function(C) C.Name = Name))
            Dim Tabs As TabControl = CType(Host.Find(App, "Tabs"), TabControl)
            Tabs.SelectedTab = Tabs.TabPages("activitiesTab")
            Host.Pump(1000)
            Noted.Add(App.ApplicationState.CurrentCompany.Name & ":" & TabHand.Listed(CType(Host.Find(App, "UsrViewTaskListCompanyDetails"), Gallanex.Common.Views.UsrViewTaskList)))
        Next
        Texts = Noted.ToArray()
    End Sub

End Class
