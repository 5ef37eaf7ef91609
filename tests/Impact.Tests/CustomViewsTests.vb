Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' ImpactforACT's custom views and its views in the host's lists, as the host's start joins it (ActHost.exe
''' in an application domain of its own, as in LicensedViewsTests), behind the licence check.
''' </summary>
Public Class CustomViewsTests

    ''' <summary>What the hand noted.</summary>
    Private Shared Function Run(ByVal Mode As String, ByVal Job As String) As String()
        Return DomainHand.Run(Of CustomViewsHand, String())(Host.SampleCopy(), Sub(Hand) Hand.Arm(Mode, Job), Function(Hand) Hand.Noted.ToArray())
    End Function

    ''' <summary>
    ''' In the Full mode, with the Histories view open, a toolkit BeforeNew handler cancels the Notes view: no view
    ''' comes back (the Histories view came back, and a menu's New then ran on it).
    ''' </summary>
    <Fact>
    Public Sub CancelledNewViewGivesNoView()
        Assert.Equal({"History", ""}, Run("Full", "cancel"))
    End Sub

    ''' <summary>
    ''' In the Demo mode the reports view, switched off and then on again, shows again in the reports list.
    ''' </summary>
    <Fact>
    Public Sub ReportsViewShowsAgainWhenSwitchedBackOn()
        Assert.Equal({"True", "False", "True"}, Run("Demo", "reports"))
    End Sub

    ''' <summary>
    ''' In the Demo mode the contact list shown in the host's list, then switched to its own window: the list moves to
    ''' that window and the host's grid shows again.
    ''' </summary>
    <Fact>
    Public Sub DockedContactListMovesToItsWindowWhenFloatIsSwitchedOn()
        Assert.Equal({"ActApplication False", "frmContainer True"}, Run("Demo", "float"))
    End Sub

End Class

''' <summary>
''' A user's hand in the host's application domain: once the host is logged on it goes behind the licence check as
''' LicensedHand does (the plug-in's mode set as a licensed start sets it) and notes what the plug-in shows.
''' </summary>
Public Class CustomViewsHand
    Inherits DomainHand

    Public Noted As New List(Of String)
    Private Mode, Job As String

    Public Overloads Sub Arm(ByVal Mode As String, ByVal Job As String)
        Me.Mode = Mode
        Me.Job = Job
        Arm()
    End Sub

    Protected Overrides Sub Use(ByVal App As Act.UI.ActApplication)
        ' The plug-in finds the navigation bar on its timer's first tick after the logon.
        Host.Pump(1500)
        FindPlugin(App, Mode)
        If Job = "cancel" Then
            Invoke("PreferencesSaved")
            Dim Show As MethodInfo = CType(Member("ShowViewCustom"), MethodInfo)
            Dim View As Gallanex.Common.Views.usrViewGeneric = CType(Show.Invoke(Plugin, {"act-ui://com.act/application/menu/view/Histories", "Histories"}), Gallanex.Common.Views.usrViewGeneric)
            Noted.Add(If(View Is Nothing, "", View.EntityName))
            For Each Views As Type In AppDomain.CurrentDomain.GetAssemblies().Select(Function(A) A.GetType("Gallanex.Common.Toolkit.Views")).Where(Function(T) T IsNot Nothing).ToList()
                Dim BeforeNew As EventInfo = Views.GetEvent("BeforeNew")
                Dim Handler As [Delegate] = [Delegate].CreateDelegate(BeforeNew.EventHandlerType, Me, GetType(CustomViewsHand).GetMethod("CancelNew"))
                BeforeNew.AddEventHandler(Nothing, Handler)
                Restore.Add(Sub() BeforeNew.RemoveEventHandler(Nothing, Handler))
            Next
            View = CType(Show.Invoke(Plugin, {"act-ui://com.act/application/menu/view/Notes", "Notes"}), Gallanex.Common.Views.usrViewGeneric)
            Noted.Add(If(View Is Nothing, "", View.EntityName))
        ElseIf Job = "reports" Then
            Invoke("AddhandlersToolkit")
            Dim Preferences As Gallanex.Common.Classes.Preferences_Impact = CType(Value("Preferences"), Gallanex.Common.Classes.Preferences_Impact)
            Dim Key As String = Preferences.CurrentDatabaseName & ".MasterSwitch.Act.UI.IReportListView"
            Switch(Preferences, Key)
            For Each Setting As String In {"TRUE", "FALSE", "TRUE"}
                Preferences.SetValue(Key, Setting)
                App.UIContactManager.ShowListView()
                App.UIReportManager.ShowView()
                Host.Pump(300)
                Dim Reports As Control = Host.Find(App, "usrViewReports")
                Noted.Add(CStr(Reports IsNot Nothing AndAlso Reports.Visible))
            Next
        ElseIf Job = "float" Then
            Invoke("AddhandlersToolkit")
            Switch(Value("Preferences"), Value("Preferences").CurrentDatabaseName & ".MasterSwitch.Act.UI.IContactListView")
            For Each Float As Boolean In {False, True}
                If Float Then Switch(Value("PreferencesContactList"), "FormFloat")
                App.UIGroupManager.ShowListView()
                App.UIContactManager.ShowListView()
                Host.Pump(300)
                Dim List As Control = CType(Value("usrViewContactList"), Control)
                Dim Grid As Control = Host.Find(CType(App.CurrentView, Control), "Grid")
                Noted.Add(If(List Is Nothing OrElse List.FindForm() Is Nothing, "", List.FindForm().GetType().Name) & " " & CStr(Grid IsNot Nothing AndAlso Grid.Visible))
            Next
        End If
    End Sub

    ''' <summary>A toolkit handler of the views' BeforeNew that cancels the new view.</summary>
    Public Sub CancelNew(ByVal sender As Object, ByVal e As Object)
        CType(e, Gallanex.Common.Classes.CustomViewEventArgs).Cancel = True
    End Sub

End Class
