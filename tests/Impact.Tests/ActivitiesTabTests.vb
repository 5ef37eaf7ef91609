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
            Dim Tasks As DataTable = CType(Tab.CurrentView, Gallanex.Common.Views.UsrViewTaskList).oDSTasks.Tables("Tasks")
            Noted.Add(App.ApplicationState.CurrentContact.FullName & ":" & String.Join(",", Tasks.Rows.Cast(Of DataRow)().Select(Function(R) CStr(R("ACTIVITY Regarding"))).OrderBy(Function(T) T)))
        Next
        Texts = Noted.ToArray()
    End Sub

End Class
