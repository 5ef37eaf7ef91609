''' <summary>
''' The plug-in the host loads: a Tools menu item that opens the form (clear or delete all activities
''' between two dates) with the host's application and framework.
''' </summary>
Public Class ActivitiesClearALL
    Implements Act.UI.IPlugin

    Public Const ACT_URN_Name As String = "act-ui://com.act/application/menu/tools/ActivitiesClearALL"
    Friend HostApplication As Act.UI.ActApplication
    Friend Preferences As Preferences
    Friend Shared AssemblyInfo As New AssemblyInfo

    Public Sub OnLoad(ByVal App As Act.UI.ActApplication) Implements Act.UI.IPlugin.OnLoad
        HostApplication = App
        AddHandler HostApplication.AfterLogon, AddressOf HostApplicationAfterLogon
        Preferences = New Preferences(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Gallanex Computing\" & AssemblyInfo.AsmName & "\")
    End Sub

    Public Sub OnUnLoad() Implements Act.UI.IPlugin.OnUnLoad
    End Sub

    Private Sub HostApplicationAfterLogon(ByVal Sender As Object, ByVal e As EventArgs)
        Dim Menus As Act.UI.Core.CommandBar = HostApplication.Explorer.CommandBarCollection("Connected Menus")
        If Menus.ControlCollection(ACT_URN_Name) Is Nothing Then Menus.ControlCollection(ACT_URN_Name.Substring(0, ACT_URN_Name.LastIndexOf("/"))).AddSubItem(New Act.UI.Core.CommandBarButton(AssemblyInfo.Product & "...", AssemblyInfo.Product, Nothing, ACT_URN_Name, Nothing, Nothing))
        HostApplication.RegisterCommand(ACT_URN_Name, AddressOf OpenAbout, Act.UI.RegisterType.Normal)
    End Sub

    Public Sub OpenAbout()
        Dim frm As New frmAboutBox(HostApplication, HostApplication.ActFramework, Preferences)
        frm.ShowDialog(HostApplication)
    End Sub

End Class
