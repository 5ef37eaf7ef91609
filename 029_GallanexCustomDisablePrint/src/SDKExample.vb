' Restricts printing, reporting and mail merge in the host application for any user whose role is
' neither administrator nor manager, and adds an About item under the Tools menu. OnLoad wires the
' logon, logoff and view-change events and installs a window hook. After logon, a one-shot timer
' locates the navigation bar. From then on, each view change and the first nav-bar paint or
' visibility change re-run the same role check. Administrators and managers get the print and
' report commands shown and enabled again, while other users get them revoked, hidden or disabled,
' and certain nav-bar links hidden. Independently of role, any Quick Print options window that
' activates has its OK button disabled.
Imports System.Windows.Forms
Imports Act.UI
Imports Act.Framework

Imports Act.UI.Core
Imports Gallanex.UI.Toolkit.HookForms
Imports Gallanex.Custom

''' <summary>
''' Plugin entry point. The host calls IPlugin.OnLoad, and that must happen before any handler runs,
''' because every handler reads HostApplication and HostFramework.
''' </summary>
Public Class SDKExample
    Implements IPlugin
    ''' <summary>
    ''' Set once in OnLoad and shared by every handler; Nothing until then.
    ''' </summary>
    Friend HostApplication As ActApplication
    Friend HostFramework As ActFramework

    'Set a URN for the item in the menu corresponding to the View
    Public Const Gallanex_URN_ViewName As String = "act-ui://com.act/application/menu/tools/Gallanex_DisableAttachments"

    ''' <summary>
    ''' The navigation bar, located by name on the first timer tick. While it is Nothing,
    ''' HostApplication_CurrentViewChanged returns at once, so no restrictions apply before that
    ''' tick.
    ''' </summary>
    Private WithEvents UltraExplorerBar As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar

    ''' <summary>
    ''' One-shot timer: each tick disables it, so it fires once per logon, about a second after
    ''' being started.
    ''' </summary>
    Dim tmrRefreshNavBar As New Timer

    ''' <summary>
    ''' Supplies the product name used as the About menu text.
    ''' </summary>
    Friend Shared AssemblyInfo As New AssemblyInfo
    ''' <summary>
    ''' Shared window hook. It is installed in OnLoad, and its WindowActivated event is handled by
    ''' ACTSplashScreenActivated.
    ''' </summary>
    Friend Shared ACTHooks As New LocalACTHook

    Public Sub New()
        MyBase.New()

        Dim ctext As String = ""
    End Sub


    Friend Sub OnLoad(ByVal App As ActApplication)
        HostApplication = App
        HostFramework = App.ActFramework

        ' Logon adds the menu item and starts the timer, logoff removes the menu item, and view
        ' changes re-apply the role restrictions.
        AddHandler HostApplication.AfterLogon, AddressOf HostApplicationAfterLogon
        AddHandler HostApplication.BeforeLogoff, AddressOf HostApplicationBeforeLogoff
        AddHandler HostApplication.CurrentViewChanged, AddressOf HostApplication_CurrentViewChanged
        ACTHooks.Install()
        AddHandler ACTHooks.WindowActivated, AddressOf ACTSplashScreenActivated

    End Sub
    ''' <summary>
    ''' Explicit interface implementation that forwards to the Friend OnLoad.
    ''' </summary>
    Private Sub IPlugin_OnLoad(ByVal App As ActApplication) Implements IPlugin.OnLoad
        OnLoad(App)
    End Sub


    Public Sub OnUnLoad() Implements IPlugin.OnUnLoad

    End Sub

    Private Sub HostApplicationAfterLogon(ByVal Sender As Object, ByVal e As System.EventArgs)
        Try
            ' The text is the product name plus "...". Position 0 appends the item at the end of
            ' the parent, which GetParentControlURN derives as the .../menu/tools URN.
            AddMenuItem(Gallanex_URN_ViewName, AssemblyInfo.Product & "...", _
                        AddressOf Me.OpenAbout, HostApplication, 0, True, Nothing)
            ' Removing before adding keeps a single Tick handler when the user logs off and on
            ' again while the plugin stays loaded.
            RemoveHandler tmrRefreshNavBar.Tick, AddressOf tmrRefreshNavBar_tick
            AddHandler tmrRefreshNavBar.Tick, AddressOf tmrRefreshNavBar_tick
            tmrRefreshNavBar.Enabled = True
            tmrRefreshNavBar.Interval = 1000

        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message, "Error", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub HostApplicationBeforeLogoff(ByVal Sender As Object, ByVal e As System.EventArgs)

        Try

            ' Mirrors the AddMenuItem call made at logon.
            RemoveMenuItem(Gallanex_URN_ViewName, HostApplication)
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message, "Error", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        End Try

    End Sub


    Private Sub HostApplication_CurrentViewChanged(ByVal Sender As Object, ByVal e As System.EventArgs)
        Try
            ' Until the timer tick has found the nav bar, view changes are ignored entirely.
            If UltraExplorerBar Is Nothing Then
                Exit Sub
            End If
            If UltraExplorerBar Is Nothing Then Exit Sub
            ' The role comes from the user record linked to the current user's own contact.
            ' Administrator or Manager takes this branch; any other role takes the Else branch.
            If HostFramework.Users.GetUser(HostFramework.Contacts.GetMyRecord).Role.Equals(HostFramework.Roles.Role_Administrator) Or HostFramework.Users.GetUser(HostFramework.Contacts.GetMyRecord).Role.Equals(HostFramework.Roles.Role_Manager) Then
                ACTAPPFunctions.ShowMenuItem("act-ui://com.act/application/menu/file/print", HostApplication)
                ACTAPPFunctions.ShowMenuItem("act-ui://com.act/application/menu/file/printcurrentwindow", HostApplication)
                ACTAPPFunctions.ShowMenuItem("act-ui://com.act/application/menu/file/printselected", HostApplication)
                ' Re-enables the Reports submenu items that an earlier pass for a different role
                ' may have disabled, since the plugin instance survives logoff and logon.
                EnableACTMenu("act-ui://com.act/application/menu/report")

                ACTAPPFunctions.ShowMenuItem("act-ui://com.act/application/menu/report", HostApplication)
                ACTAPPFunctions.ShowMenuItem("act-ui://com.act/application/menu/write/mailmerge", HostApplication)

                'added for report list
                If HostApplication.CurrentViewName = "Act.UI.IReportListView" Then
                    ' In the report list view, every child control of the view is made visible
                    ' again and each Reports command-bar button is re-enabled, undoing the Else
                    ' branch.
                    For Each c As Control In CType(HostApplication.CurrentView, Control).Controls
                        c.Visible = True
                    Next
                    For Each ButtonSearch As CommandbarControl In HostApplication.Explorer.CommandBarCollection("Reports").ControlCollection
                        ButtonSearch.Enabled = True
                    Next
                End If

                Exit Sub
            Else

                ACTAPPFunctions.MonitorMenuItemRevoke("act-ui://com.act/application/menu/file/print", HostApplication)
                ACTAPPFunctions.MonitorMenuItemRevoke("act-ui://com.act/application/menu/file/printcurrentwindow", HostApplication)
                ACTAPPFunctions.MonitorMenuItemRevoke("act-ui://com.act/application/menu/file/printselected", HostApplication)


                ' Hides the three print entries of the File menu after revoking them above.
                ACTAPPFunctions.HideMenuItem("act-ui://com.act/application/menu/file/print", HostApplication)
                ACTAPPFunctions.HideMenuItem("act-ui://com.act/application/menu/file/printcurrentwindow", HostApplication)
                ACTAPPFunctions.HideMenuItem("act-ui://com.act/application/menu/file/printselected", HostApplication)

                ' Hides the last context-menu entry of a control named "grid" or "theGrid" in the
                ' current view; a view without such a control is left as is.
                DisbleRightClickMenu("grid")
                DisbleRightClickMenu("theGrid")

                Try

                Catch ex As Exception

                End Try

                Try

                    ' Re-fetched by name on each pass. The hidden links are picked by fixed child
                    ' positions inside each group's container, so they depend on the nav-bar
                    ' layout. A group that is absent is skipped by its IndexOf check. A missing
                    ' position throws and is logged here, and the menu steps below still run
                    ' because this block has its own Try.
                    UltraExplorerBar = ACTAPPFunctions.FindControl("ultraExplorerBar1", HostApplication)

                    If UltraExplorerBar.Groups.IndexOf("Contacts") > -1 Then
                        CType(UltraExplorerBar.Groups("Contacts").Container, Control).Controls(0).Controls(0).Controls(6).Visible = False
                        CType(UltraExplorerBar.Groups("Contacts").Container, Control).Controls(0).Controls(0).Controls(8).Visible = False
                        CType(UltraExplorerBar.Groups("Contacts").Container, Control).Controls(0).Controls(0).Controls(10).Visible = False
                        CType(UltraExplorerBar.Groups("Contacts").Container, Control).Controls(1).Controls(0).Controls(5).Visible = False
                        CType(UltraExplorerBar.Groups("Contacts").Container, Control).Controls(1).Controls(0).Controls(6).Visible = False
                    End If

                    If UltraExplorerBar.Groups.IndexOf("Opportunities") > -1 Then CType(UltraExplorerBar.Groups("Opportunities").Container, Control).Controls(0).Controls(0).Controls(4).Visible = False

                    If UltraExplorerBar.Groups.IndexOf("Companies") > -1 Then CType(UltraExplorerBar.Groups("Companies").Container, Control).Controls(0).Controls(0).Controls(3).Visible = False

                    If UltraExplorerBar.Groups.IndexOf("Reports") > -1 Then CType(UltraExplorerBar.Groups("Reports").Container, Control).Controls(0).Controls(0).Controls(3).Visible = False

                Catch ex As Exception
                    LogError.Write(ex, "ACTAPP_CurrentViewChanged:NavBar")
                End Try

                ' Disables each Reports submenu item, then hides the Reports menu itself. After
                ' that, mail merge is revoked and hidden, and labels and envelopes is revoked.
                DisableACTMenu("act-ui://com.act/application/menu/report")
                ACTAPPFunctions.HideMenuItem("act-ui://com.act/application/menu/report", HostApplication)
                ACTAPPFunctions.MonitorMenuItemRevoke("act-ui://com.act/application/menu/write/mailmerge", HostApplication)
                ACTAPPFunctions.HideMenuItem("act-ui://com.act/application/menu/write/mailmerge", HostApplication)
                ACTAPPFunctions.MonitorMenuItemRevoke("act-ui://print/labelsandenvelopes", HostApplication)

                'added for report list
                If HostApplication.CurrentViewName = "Act.UI.IReportListView" Then
                    ' Mirror of the privileged branch: hides every child of the report list view
                    ' and disables each Reports command-bar button.
                    For Each c As Control In CType(HostApplication.CurrentView, Control).Controls
                        c.Visible = False
                    Next
                    For Each ButtonSearch As CommandbarControl In HostApplication.Explorer.CommandBarCollection("Reports").ControlCollection
                        ButtonSearch.Enabled = False
                    Next
                End If
            End If

        Catch ex As Exception
            LogError.Write(ex, "ACTAPP_CurrentViewChanged:AddToolbar")
        End Try

    End Sub


    ''' <summary>
    ''' Runs for every role on each activation the hook reports. The handle is mapped to a WinForms
    ''' control; a window not owned by WinForms gives Nothing and is ignored.
    ''' </summary>
    Private Sub ACTSplashScreenActivated(ByVal sender As Object, ByVal e As ACTEventArgs)
        Try
            Dim HWND As Object
            HWND = System.Windows.Forms.Control.FromHandle(e.Handle)
            If HWND IsNot Nothing Then

                ' The main window is skipped by its type-name prefix "Act.UI.ActApplication",
                ' exactly 21 characters. A shorter ToString text makes Substring throw, which is
                ' caught and logged.
                If HWND.ToString.Substring(0, 21) = "Act.UI.ActApplication" Then
                    Exit Sub
                Else
                    If TypeOf (HWND) Is Form Then
                        ' Only the Quick Print options dialog is touched. Its button named btnOK
                        ' is disabled, so the dialog can open but not be confirmed; if no such
                        ' button is found, the resulting exception is logged.
                        If TypeOf (HWND) Is Act.UI.Print.QuickPrintOptions Then
                            Dim tb As Button = ACTAPPFunctions.FindControl("btnOK", HWND)
                            tb.Enabled = False
                        End If
                    End If
                End If
            End If
            HWND = Nothing
        Catch ex As Exception

            LogError.Write(ex, "Impact:ACTWindowActivated")
        End Try
    End Sub


    ''' <summary>
    ''' Enables every direct subitem of the menu at URN in the "Connected Menus" bar; an unknown URN
    ''' changes nothing. DisableACTMenu is the exact counterpart.
    ''' </summary>
    Private Sub EnableACTMenu(ByVal URN As String)
        Try
            If HostApplication.Explorer.CommandBarCollection("Connected Menus").ControlCollection(URN) IsNot Nothing Then


                Dim cb As CommandbarControl
                For Each cb In HostApplication.Explorer.CommandBarCollection("Connected Menus").ControlCollection(URN).SubItems

                    cb.Enabled = True
                Next

            End If

        Catch ex As Exception
            LogError.Write(ex, "DisbleRightClickMenu")

        End Try
    End Sub

    Private Sub DisableACTMenu(ByVal URN As String)
        Try
            If HostApplication.Explorer.CommandBarCollection("Connected Menus").ControlCollection(URN) IsNot Nothing Then


                Dim cb As CommandbarControl
                For Each cb In HostApplication.Explorer.CommandBarCollection("Connected Menus").ControlCollection(URN).SubItems

                    cb.Enabled = False
                Next

            End If

        Catch ex As Exception
            LogError.Write(ex, "DisbleRightClickMenu")

        End Try
    End Sub

    ''' <summary>
    ''' Looks up the control by name in the current view and hides only the last item of its
    ''' ContextMenu. A control without a ContextMenu is skipped. An empty menu gives ItemPosition
    ''' -1, whose lookup throws and is logged.
    ''' </summary>
    Private Sub DisbleRightClickMenu(ByVal ControlName As String)
        Try

            If ACTAPPFunctions.FindControl(ControlName, HostApplication.CurrentView) IsNot Nothing Then
                If ACTAPPFunctions.FindControl(ControlName, HostApplication.CurrentView).ContextMenu IsNot Nothing Then
                    Dim ItemPosition As Integer = 0
                    ItemPosition = ACTAPPFunctions.FindControl(ControlName, HostApplication.CurrentView).ContextMenu.MenuItems.Count - 1

                    ACTAPPFunctions.FindControl(ControlName, HostApplication.CurrentView).ContextMenu.MenuItems(ItemPosition).Visible = False

                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "DisbleRightClickMenu")

        End Try
    End Sub
    Private Sub ACTMenuItem_Click(ByVal CommandID As String)
        Try

            MessageBox.Show("This menu has been disabled.")

        Catch ex As Exception
            LogError.Write(ex, "attachfile_Click")

        End Try
    End Sub
    ''' <summary>
    ''' Unhooks itself before re-applying the restrictions, so one paint triggers one pass. On a
    ''' later logon the tick hooks it again.
    ''' </summary>
    Private Sub UltraExplorerBar_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs)
        RemoveHandler UltraExplorerBar.Paint, AddressOf UltraExplorerBar_Paint
        HostApplication_CurrentViewChanged(Nothing, Nothing)
    End Sub
    Private Sub tmrRefreshNavBar_tick(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            tmrRefreshNavBar.Enabled = False
            ' On the first logon the bar is found and its next visibility change is awaited. On
            ' later logons the bar is already known, so its next paint is awaited instead. Both
            ' handlers remove themselves after one call.
            If UltraExplorerBar Is Nothing Then
                UltraExplorerBar = ACTAPPFunctions.FindControl("ultraExplorerBar1", HostApplication)
                AddHandler UltraExplorerBar.VisibleChanged, AddressOf UltraExplorerBar_VisibleChanged
            Else
                AddHandler UltraExplorerBar.Paint, AddressOf UltraExplorerBar_Paint
            End If
            ' Also applies the restrictions immediately, without waiting for either event.
            HostApplication_CurrentViewChanged(Nothing, Nothing)

        Catch ex As Exception
            LogError.Write(ex, "tmrRefreshNavBar_tick")
        End Try
    End Sub
    ''' <summary>
    ''' One-shot, like the Paint handler: it removes itself, then re-applies the restrictions.
    ''' </summary>
    Private Sub UltraExplorerBar_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        RemoveHandler UltraExplorerBar.VisibleChanged, AddressOf UltraExplorerBar_VisibleChanged
        HostApplication_CurrentViewChanged(Nothing, Nothing)
    End Sub

    Public Sub OpenAbout()
        Try
            ' Modal About box owned by the host window. Failures are shown to the user rather than
            ' logged.
            Dim frm As New frmAboutBox(HostApplication, HostFramework)
            frm.ShowDialog(HostApplication)
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message, "Error", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        End Try

    End Sub


    ''' <summary>
    ''' Any existing item with the same URN is removed before the new one is added. The parent is
    ''' the URN up to its last "/", so ".../menu/tools/Gallanex_DisableAttachments" goes under
    ''' ".../menu/tools".
    ''' </summary>
    Private Sub AddMenuItem(ByVal urn As String, _
                            ByVal MenuText As String, _
                            ByVal Handler As CommandHandler, _
                            ByVal ACTAPP As ActApplication, _
                            ByVal Position As Integer, _
                            ByVal HasSeperator As Boolean, _
                            ByVal ico As System.Drawing.Icon)
        ' Without the "Connected Menus" bar, nothing is added and no command is registered.
        If ACTAPP.Explorer.CommandBarCollection("Connected Menus") Is Nothing Then
            Exit Sub
        End If

        If MenuItemExists(urn, ACTAPP) Then

            RemoveMenuItem(urn, ACTAPP)
        End If

        Try
            Dim cParent As CommandBarControl = ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection(GetParentControlURN(urn))
            Dim commandButton As CommandBarButton

            ' The URN is both the button's key and the command registered with Handler, which is
            ' how a click reaches Handler.
            commandButton = New CommandBarButton(MenuText, MenuText, Nothing, urn, Nothing, Nothing)
            ACTAPP.RegisterCommand(urn, Handler, RegisterType.All)
            If ico IsNot Nothing Then
                commandButton.Icon = ico
                commandButton.DisplayStyle = CommandBarControl.ItemDisplayStyle.BothText
            Else
                commandButton.DisplayStyle = CommandBarControl.ItemDisplayStyle.TextOnly
            End If


            ' A parent holding exactly one item always gets a separator on the new button,
            ' whatever HasSeperator says.
            If cParent.SubItems.Length = 1 Then
                commandButton.HasSeparator = True
            Else
                commandButton.HasSeparator = HasSeperator
            End If

            ' Position 0 appends; any other value is passed on as the insert position.
            If Position = 0 Then
                cParent.AddSubItem(commandButton)
            Else
                cParent.AddSubItem(commandButton, Position)
            End If
        Catch ex As Exception
            ' Any failure here is rethrown wrapped, so the logon handler shows it in a message
            ' box.
            Throw New Exception("ACTAPPFunctions:AddMenuItem:2", ex)
        End Try

    End Sub

    ''' <summary>
    ''' Returns False when the "Connected Menus" bar is absent; otherwise, whether a control with
    ''' this URN is in it.
    ''' </summary>
    Private Function MenuItemExists(ByVal urn As String, ByVal ACTAPP As ActApplication) As Boolean
        Try
            If ACTAPP.Explorer.CommandBarCollection("Connected Menus") IsNot Nothing Then
                Return ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection(urn) IsNot Nothing
            Else
                Return False
            End If
        Catch ex As Exception
            Throw New Exception("ACTAPPFunctions:MenuItemExists", ex)
        End Try
    End Function

    Private Sub RemoveMenuItem(ByVal urn As String, ByVal ACTAPP As ActApplication)

        Dim cb As CommandBarControl

        Try
            If ACTAPP.Explorer.CommandBarCollection("Connected Menus") Is Nothing Then
                Exit Sub
            End If

            ' The command is revoked first, so it is unregistered even when no button is found.
            ACTAPP.RevokeCommand(urn)
            cb = ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection(urn)

            If (cb IsNot Nothing) Then
                If urn.Substring(0, 9).ToUpper = "GALLANEX:" Then
                    ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection(GetParentControlURN(urn.Substring(9))).RemoveSubItem(cb)
                Else
                    ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection(GetParentControlURN(urn)).RemoveSubItem(cb)
                End If

            End If
        Catch ex As Exception
            Throw New Exception("ACTAPPFunctions:RemoveMenuItem", ex)
        End Try

    End Sub

    Private Function GetParentControlURN(ByVal urn As String) As String
        Try
            Return urn.Substring(0, urn.LastIndexOf("/"))
        Catch ex As Exception
            Throw New Exception("ACTAPPFunctions:GetParentControlURN", ex)
        End Try
    End Function


End Class
