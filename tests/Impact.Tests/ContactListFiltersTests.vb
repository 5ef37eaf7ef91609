Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' The plug-in's lists behind the licence check (its generic view in the host's contact list view, a custom table's
''' view and detail tab), as the host's start joins the plug-in (ActHost.exe in an application domain of its own, as in ImpactTests).
''' </summary>
Public Class ContactListFiltersTests

    Private Shared Function Run(ByVal Job As String) As String()
        Dim Domain As AppDomain = AppDomain.CreateDomain("ActHost", Nothing, AppDomain.CurrentDomain.SetupInformation)
        Try
            Dim Hand As ListHand = CType(Domain.CreateInstanceAndUnwrap(GetType(ListHand).Assembly.FullName, GetType(ListHand).FullName), ListHand)
            Hand.Arm(Job)
            Dim Program As New Threading.Thread(Sub() Domain.ExecuteAssembly(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ActHost.exe"), {Host.SampleCopy(), "Alex Reed"}))
            Program.SetApartmentState(Threading.ApartmentState.STA)
            Program.Start()
            Assert.True(Program.Join(90000), "the host did not close")
            Assert.Null(Hand.Failure)
            Return Hand.Texts
        Finally
            AppDomain.Unload(Domain)
        End Try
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
    Inherits MarshalByRefObject

    Public Failure As String
    Public Texts As String()
    Private Started As Boolean
    Private Job As String

    Public Sub Arm(ByVal Job As String)
        Me.Job = Job
        Dim Worker As New Threading.Thread(AddressOf Watch) With {.IsBackground = True}
        Worker.Start()
    End Sub

    Private Sub Watch()
        Dim Until As Date = Now.AddSeconds(80)
        While Now < Until
            Threading.Thread.Sleep(200)
            Try
                Dim App As Act.UI.ActApplication = Nothing
                For Each F As Form In Application.OpenForms.Cast(Of Form).ToList()
                    If Not F.Visible Then Continue For
                    If TypeOf F Is Act.UI.ActApplication Then
                        App = CType(F, Act.UI.ActApplication)
                    ElseIf F.GetType().FullName.Contains("MessageBox") Then
                        F.BeginInvoke(New Action(Sub() F.DialogResult = DialogResult.No))
                    ElseIf Not Started Then
                        F.BeginInvoke(New Action(Sub() Host.CloseNag(F)))
                    End If
                Next
                If Not Started AndAlso App IsNot Nothing AndAlso App.IsHandleCreated AndAlso App.CurrentView IsNot Nothing Then
                    Started = True
                    App.BeginInvoke(New Action(Sub() Use(App)))
                End If
            Catch ex As InvalidOperationException
                ' the forms changed while they were read: the next round reads them again
            End Try
        End While
    End Sub

    Private Sub Use(ByVal App As Act.UI.ActApplication)
        Dim Restore As Action = Nothing
        Try
            Host.Pump(1500)
            Dim Logon As [Delegate] = CType(GetType(Act.UI.ActApplication).GetField("AfterLogon", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(App), [Delegate])
            Dim Plugin As Object = Logon.GetInvocationList().Select(Function(D) D.Target).First(Function(O) TypeOf O Is Gallanex.UI.Impact.ImpactforACT)
            Dim Member = Function(Name As String) Plugin.GetType().GetMember(Name, BindingFlags.Instance Or BindingFlags.Static Or BindingFlags.NonPublic).First()
            Dim Mode As FieldInfo = CType(Member("ProductMode"), FieldInfo)
            Mode.SetValue(Plugin, [Enum].Parse(Mode.FieldType, If(Job = "contacts", "Demo", "Full")))
            If Job <> "contacts" Then
                Gallanex.Common.Classes.CustomSubEntity.NewSubEntity(App.ActFramework, "PROJECTS", "Projects", If(Job = "company", Act.Framework.CustomEntities.ParentEntity.Company, Act.Framework.CustomEntities.ParentEntity.Contact), True, "Customer projects", Nothing)
                CType(Member("PreferencesSaved"), MethodInfo).Invoke(Plugin, Nothing)
            Else
                CType(Member("AddhandlersToolkit"), MethodInfo).Invoke(Plugin, Nothing)
            End If
            Dim Preferences As Gallanex.Common.Classes.Preferences_Impact = CType(CType(Member("Preferences"), FieldInfo).GetValue(Plugin), Gallanex.Common.Classes.Preferences_Impact)
            Dim Key As String = Preferences.CurrentDatabaseName & If(Job <> "contacts", ".MasterSwitch.Gallanex.UI.iCustomView_PROJECTS", ".MasterSwitch.Act.UI.IContactListView")
            Dim Was As String = CStr(Preferences.GetValue(Key))
            Preferences.SetValue(Key, "TRUE")
            Restore = Sub() Preferences.SetValue(Key, Was)
            If Job = "custom" Then
                CType(Member("CustomViewsUpdateUI"), MethodInfo).Invoke(Plugin, Nothing)
                Host.MenuItem(App, "act-ui://com.act/application/menu/view/PROJECTS").PerformClick()
                Host.Pump(300)
                Dim View As Gallanex.UI.Impact.frmViewGeneric = CType(CType(Member("CurrentfrmViewGeneric"), FieldInfo).GetValue(Plugin), Gallanex.UI.Impact.frmViewGeneric)
                Dim Grid As Janus.Windows.GridEX.GridEX = CType(Host.Find(View, "usrGridExGeneric"), Gallanex.Common.Views.usrGridExGeneric).GridEX
                Texts = Grid.RootTable.Columns.Cast(Of Janus.Windows.GridEX.GridEXColumn).Select(Function(C) C.Caption).ToArray()
                View.Hide()
            ElseIf Job = "company" Then
                CType(Member("CustomViewsUpdateUI"), MethodInfo).Invoke(Plugin, Nothing)
                Dim Item As ToolStripItem = Host.MenuItem(App, "act-ui://com.act/application/menu/group/company/PROJECTS/New:PROJECTS")
                Dim Names As New List(Of String)
                Dim Level As ToolStripItem = Item
                While Level IsNot Nothing
                    Names.Insert(0, Level.Text.Replace("&", ""))
                    Level = Level.OwnerItem
                End While
                Item.PerformClick()
                Host.Pump(300)
                Dim View As Gallanex.UI.Impact.frmViewGeneric = CType(CType(Member("CurrentfrmViewGeneric"), FieldInfo).GetValue(Plugin), Gallanex.UI.Impact.frmViewGeneric)
                If View.Visible Then Names.Add(View.EntityName)
                Texts = Names.ToArray()
                View.Hide()
            Else
                App.UIContactManager.ShowListView()
                Host.Pump(500)
                Dim View As Control = Host.Find(App, "usrViewContactList")
                Dim Grid As Janus.Windows.GridEX.GridEX = CType(Host.Find(View, "GridEX_DateRange"), Janus.Windows.GridEX.GridEX)
                Texts = Enumerable.Range(0, Grid.RowCount).Select(Function(I) CStr(Grid.GetRow(I).DataRow.Key)).ToArray()
            End If
        Catch ex As Exception
            Failure = ex.ToString()
        Finally
            If Restore IsNot Nothing Then Restore()
        End Try
        App.BeginInvoke(New Action(AddressOf App.Close))
    End Sub

End Class
