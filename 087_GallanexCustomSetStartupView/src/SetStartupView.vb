' Host plugin that reopens, on startup, the view saved for the current database and keeps that
' saved view current. OnLoad hooks the host's logon, logoff and view-loaded events and builds a
' Preferences store in a folder under My Documents. Logon adds a Tools menu entry that opens the
' about dialog with that store, and logoff removes the entry again. Every view load goes through
' HostApplication_CurrentViewChanged: the first load that has a view restores the stored view, and
' later loads record the current one. The menu helpers find a parent menu by cutting the last "/"
' segment from a command URN.
Imports System.Drawing
Imports Act.UI.Core

Public Class SetStartupView
    Implements Act.UI.IPlugin

    Friend HostApplication As Act.UI.ActApplication
    Friend HostFramework As Act.Framework.ActFramework
    Public Const ACT_URN_Name As String = "act-ui://com.act/application/menu/tools/ACTSetStartupView"
    Friend Preferences As Preferences
    Friend Shared AssemblyInfo As New AssemblyInfo
    ''' <summary>
    ''' Stays True until the first call that sees a current view, so the restore runs once per
    ''' plugin load and later view loads only record.
    ''' </summary>
    Dim SwitchStartupRememberViewFirstTime As Boolean = True

    Friend Sub OnLoad(ByVal App As Act.UI.ActApplication) Implements Act.UI.IPlugin.OnLoad

        Try

            HostApplication = App
            HostFramework = App.ActFramework

            AddHandler HostApplication.AfterLogon, AddressOf HostApplicationAfterLogon
            AddHandler HostApplication.BeforeLogoff, AddressOf HostApplicationBeforeLogoff
            AddHandler HostApplication.ViewLoaded, New Act.UI.ViewEventHandler(AddressOf HostApplication_ViewLoaded)

        Catch ex As Exception

            MessageBox.Show("OnLoad:" & ex.Message)

        End Try

        ' A separate Try means the preferences store is still built when hooking the events fails;
        ' if the store itself fails, Preferences stays Nothing.
        Try

            Preferences = New Preferences(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Gallanex Computing\" & AssemblyInfo.AsmName & "\")

        Catch ex As Exception

            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub

    Public Sub OnUnLoad() Implements Act.UI.IPlugin.OnUnload

    End Sub

    Private Sub HostApplicationAfterLogon(ByVal Sender As Object, ByVal e As System.EventArgs)

        Try

            ' Position 0 appends to the end of the Tools menu, with a separator above the entry.
            AddMenuItem(ACT_URN_Name, AssemblyInfo.Product & "...", AddressOf OpenAbout, HostApplication, 0, True, Nothing)

        Catch ex As Exception

            MessageBox.Show("HostApplicationAfterLogon:" & ex.Message)

        End Try

    End Sub

    Private Sub HostApplicationBeforeLogoff(ByVal Sender As Object, ByVal e As System.EventArgs)

        Try

            RemoveMenuItem(ACT_URN_Name, HostApplication)

        Catch ex As Exception

            MessageBox.Show("HostApplicationBeforeLogoff:" & ex.Message)

        End Try

    End Sub

    Private Sub HostApplication_ViewLoaded(ByVal sender As Object, ByVal e As Act.UI.ViewEventArgs)

        ' Every view load is routed into the shared restore/record logic; the event arguments are
        ' not used.
        HostApplication_CurrentViewChanged(Nothing, Nothing)

    End Sub

    Private Sub HostApplication_CurrentViewChanged(ByVal Sender As Object, ByVal e As System.EventArgs)

        Try

            ' In Here First Time Called Before A View is Present to Show on Startup
            If SwitchStartupRememberViewFirstTime And Not (HostApplication.CurrentView Is Nothing) Then

                SwitchStartupRememberViewFirstTime = False

                ' Only the modes "Last" and "Selected" trigger a restore; any other value,
                ' including an empty string for a missing preference, clears the flag and does
                ' nothing.
                If Preferences.GetValue("StartupRememberView") = "Last" Or Preferences.GetValue("StartupRememberView") = "Selected" Then

                    Dim key As String
                    ' The key is per database, for example "StartupRememberViewName.Sales" when
                    ' CurrentDatabase is "Sales", so each database keeps its own startup view.
                    key = Preferences.GetValue("StartupRememberViewName." & HostFramework.CurrentDatabase).ToString()

                    ' A key that matches no Case, such as an empty string for a database with
                    ' nothing stored, leaves the view the host opened.
                    Select Case key

                        Case "Home"

                            HostApplication.UIResourceManager.ShowHomePage()

                        Case "Dashboard"

                            HostApplication.UIDashboardManager.ShowDashboardView()

                        Case "Reports"

                            ' The report manager is reached by name at run time, so if the member
                            ' is missing the exception ends in the warning box below.
                            Dim U As Object = CallByName(HostApplication, "UIReportManager", CallType.Get)

                            CallByName(U, "ShowView", CallType.Method)

                        Case "Calendar.Daily"

                            HostApplication.UIActivityManager.ShowCalendarDay("Daily")

                        Case "Calendar.Monthly"

                            HostApplication.UIActivityManager.ShowCalendarMonth("Monthly")

                        Case "Calendar.Weekly"

                            HostApplication.UIActivityManager.ShowCalendarWeek("Weekly")

                        Case "Calendar.WorkWeek"

                            HostApplication.UIActivityManager.ShowCalendarWorkWeek("WorkWeek")

                        Case "Company.Detail"

                            HostApplication.UICompanyManager.ShowDetailView()

                        Case "Company.List"

                            HostApplication.UICompanyManager.ShowListView()

                        Case "Contact.Detail (Default)"

                            HostApplication.UIContactManager.ShowDetailView()

                        Case "Contact.List"

                            HostApplication.UIContactManager.ShowListView()

                        Case "Group.Detail"

                            HostApplication.UIGroupManager.ShowDetailView()

                        Case "Group.List"

                            HostApplication.UIGroupManager.ShowListView()

                        Case "Opportunity"

                            HostApplication.UIOpportunityManager.ShowOpportunityDetailView("")

                        Case "Opportunity.List"

                            HostApplication.UIOpportunityManager.ShowOpportunityView("")

                        Case "Task.List"

                            HostApplication.UIActivityManager.DefaultView()

                    End Select

                    ' Leaves without recording, so the view open before the restore is not written
                    ' over the stored key.
                    Exit Sub

                End If

            ElseIf Not (HostApplication.CurrentView Is Nothing) Then

                ' Recording only happens in "Last" mode; "Selected" keeps whatever value is
                ' already stored.
                If Preferences.GetValue("StartupRememberView") = "Last" Then

                    Dim key As String

                    key = "StartupRememberViewName." & HostFramework.CurrentDatabase

                    ' The strings written here must match the Case labels of the restore branch
                    ' above. Home, Dashboard and Reports can be restored but are never recorded by
                    ' this branch.
                    Select Case HostApplication.CurrentViewName

                        Case "Act.UI.ICalendarView"
                            ' A calendar view mode not listed here leaves the stored value
                            ' unchanged.
                            Select Case CType(HostApplication.UIActivityManager.GetCalendarView, Act.UI.ICalendarView).ViewMode
                                Case Act.UI.CalendarViewMode.Day
                                    Preferences.SetValue(key, "Calendar.Daily")
                                Case Act.UI.CalendarViewMode.Month
                                    Preferences.SetValue(key, "Calendar.Monthly")
                                Case Act.UI.CalendarViewMode.Week
                                    Preferences.SetValue(key, "Calendar.Weekly")
                                Case Act.UI.CalendarViewMode.WorkWeek
                                    Preferences.SetValue(key, "Calendar.WorkWeek")
                            End Select
                        Case "Act.UI.ICompanyDetailView" : Preferences.SetValue(key, "Company.Detail")
                        Case "Act.UI.ICompanyListView" : Preferences.SetValue(key, "Company.List")
                        Case "Act.UI.IContactDetailView" : Preferences.SetValue(key, "Contact.Detail (Default)")
                        Case "Act.UI.IContactListView" : Preferences.SetValue(key, "Contact.List")
                        Case "Act.UI.IGroupDetailView" : Preferences.SetValue(key, "Group.Detail")
                        Case "Act.UI.IGroupListView" : Preferences.SetValue(key, "Group.List")
                        Case "Act.UI.IOpportunityView" : Preferences.SetValue(key, "Opportunity")
                        Case "Act.UI.IOpportunityListView" : Preferences.SetValue(key, "Opportunity.List")
                        Case "Act.UI.ITaskView" : Preferences.SetValue(key, "Task.List")

                    End Select

                End If

            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "StartupRememberViewFirstTime", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

    End Sub

    Public Sub OpenAbout()

        Try

            Dim About As New frmAboutBox(HostApplication, HostFramework, Preferences)
            About.ShowDialog(HostApplication)

        Catch ex As Exception

            MessageBox.Show("OpenAbout:" & ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' Returns quietly when the host has no "Connected Menus" bar. An existing entry with the same
    ''' URN is removed first, so calling again does not duplicate it. The command handler is
    ''' registered before the button is added under the parent taken from the URN; for ACT_URN_Name
    ''' that parent is ".../menu/tools". Errors are rethrown wrapped.
    ''' </summary>
    Private Sub AddMenuItem(ByVal urn As String, ByVal MenuText As String, ByVal Handler As Act.UI.CommandHandler, _
                           ByVal ACTAPP As Act.UI.ActApplication, ByVal Position As Integer, ByVal HasSeperator As Boolean, ByVal ico As System.Drawing.Icon)

        If ACTAPP.Explorer.CommandBarCollection("Connected Menus") Is Nothing Then Exit Sub

        If (MenuItemExists(urn, ACTAPP)) Then
            RemoveMenuItem(urn, ACTAPP)
        End If

        Try

            Dim ccProject As CommandBarControl = ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection(GetParentControlURN(urn))
            Dim btnProject As CommandBarButton = New CommandBarButton(MenuText, MenuText, Nothing, urn, Nothing, Nothing)

            ACTAPP.RegisterCommand(urn, Handler, Act.UI.RegisterType.Individual)

            If Not ico Is Nothing Then
                btnProject.Icon = ico
                btnProject.DisplayStyle = CommandBarControl.ItemDisplayStyle.IconAndText
            Else
                btnProject.DisplayStyle = CommandBarControl.ItemDisplayStyle.TextOnly
            End If

            If Not (ccProject Is Nothing) Then

                ' When the parent already has exactly one sub item, the separator is forced on
                ' whatever the caller passed.
                If ccProject.SubItems.Length = 1 Then
                    btnProject.HasSeparator = True
                Else
                    btnProject.HasSeparator = HasSeperator
                End If

                ' Position 0 means append; any other value is passed on as an index.
                If Position = 0 Then

                    ccProject.AddSubItem(btnProject)

                Else

                    ccProject.AddSubItem(btnProject, Position)

                End If

            End If

        Catch ex As Exception

            Throw New Exception("ACTAPPFunctions:AddMenuItem:2", ex)

        End Try

    End Sub

    ''' <summary>
    ''' Looks the URN up directly in the "Connected Menus" control collection; a missing bar counts
    ''' as no entry.
    ''' </summary>
    Private Function MenuItemExists(ByVal urn As String, ByVal ACTAPP As Act.UI.ActApplication) As Boolean

        Try

            If Not (ACTAPP.Explorer.CommandBarCollection("Connected Menus") Is Nothing) Then
                Return Not (ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection(urn) Is Nothing)
            End If

            Return False

        Catch ex As Exception

            Throw New Exception("ACTAPPFunctions:MenuItemExists", ex)

        End Try

    End Function

    Private Sub RemoveMenuItem(ByVal urn As String, ByVal ACTAPP As Act.UI.ActApplication)

        Try

            If ACTAPP.Explorer.CommandBarCollection("Connected Menus") Is Nothing Then Exit Sub

            ' The command is revoked even when no menu control is found for it.
            ACTAPP.RevokeCommand(urn)

            Dim cc As CommandBarControl = ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection(urn)

            If Not cc Is Nothing Then

                If urn.Substring(0, 9).ToUpper = "GALLANEX:" Then
                    ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection(GetParentControlURN(urn.Substring(9))).RemoveSubItem(cc)
                Else
                    ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection(GetParentControlURN(urn)).RemoveSubItem(cc)
                End If

            End If

        Catch ex As Exception

            Throw New Exception("ACTAPPFunctions:RemoveMenuItem", ex)

        End Try

    End Sub

    ''' <summary>
    ''' Cuts the URN at its last "/"; for example ".../menu/tools/ACTSetStartupView" gives
    ''' ".../menu/tools". A URN with no "/" makes Substring fail, and that failure is rethrown
    ''' wrapped.
    ''' </summary>
    Private Function GetParentControlURN(ByVal urn As String) As String

        Try

            Return urn.Substring(0, urn.LastIndexOf("/"))

        Catch ex As Exception

            Throw New Exception("ACTAPPFunctions:GetParentControlURN", ex)

        End Try

    End Function

End Class
