Imports System
Imports System.Drawing
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Runtime.InteropServices
Imports Act.Framework
Imports Act.UI.Core

'<summary>
'This plugin lets you set an automatic refresh timer for the current view.
'It can save the current contact, company, group and opportunity before the refresh,
'so no data is lost. It can also refresh the view when the user has been idle
'for a set number of minutes.
'The settings are opened from a menu item that the plugin adds at logon.
'</summary>
Public Class AutoRefresh
    Implements Act.UI.IPlugin

    Public Const Gallanex_URN_ViewName As String = "act-ui://com.act/application/menu/tools/GallanexAUTOREFRESExamples"


    Friend HostApplication As Act.UI.ActApplication
    Friend HostFramework As Act.Framework.ActFramework
    Friend Preferences As Preferences
    ''' <summary>
    ''' Sequential layout keeps the fields in declared order, as the native LASTINPUTINFO
    ''' expects.
    ''' </summary>
    <Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential)> _
    Structure LASTINPUTINFO
        Public cbSize As Integer
        ' Initialize with the size of the structure in bytes.
        Public dwTime As Integer
        ' Stores when the last notable action was.
    End Structure

    Private Declare Function GetLastInputInfo Lib "User32.dll" (ByRef lastInput As LASTINPUTINFO) As Boolean

    Friend Shared AssemblyInfo As New AssemblyInfo
    Public Sub New()
    End Sub

    '<summary>
    'The refresh timer
    '</summary>
    Private WithEvents TimerRefresh As New System.Windows.Forms.Timer

    Private WithEvents TimerIdle As New System.Windows.Forms.Timer

    '<summary>
    'Get the idle time in seconds
    '</summary>
    Public ReadOnly Property IdleTime() As Integer
        Get
            ' Nothing is 0 for an Integer, so a failed GetLastInputInfo call reports 0 seconds
            ' idle, which never passes a zero or positive idle threshold.
            Dim lastUserAction As Integer = Nothing
            Dim lastInput As New LASTINPUTINFO
            ' cbSize must hold the structure size, 8 bytes for two Integers, before the call.
            lastInput.cbSize = Runtime.InteropServices.Marshal.SizeOf(lastInput)
            If GetLastInputInfo(lastInput) Then
                ' The "/" operator gives a Double, and assigning it to an Integer rounds to
                ' the nearest whole number, with halves going to even. For example, 2500 ms
                ' becomes 2 seconds and 3500 ms becomes 4. Both values come from the same
                ' millisecond tick clock.
                lastUserAction = ((Environment.TickCount - lastInput.dwTime) / 1000)
            Else
            End If

            Return lastUserAction
        End Get
    End Property

    '<summary>
    'Loads the preferences and the timer settings when the plugin is loaded
    '</summary>

    Friend Sub OnLoad(ByVal App As Act.UI.ActApplication) Implements Act.UI.IPlugin.OnLoad
        ' Keep reference to ActApplication
        HostApplication = App
        ' Keep reference to ActFramework
        HostFramework = App.ActFramework
        AddHandler HostApplication.AfterLogon, AddressOf Me.HostApplicationAfterLogon
        AddHandler HostApplication.BeforeLogoff, AddressOf Me.HostApplicationBeforeLogoff

        Try
            Preferences = New Preferences(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) _
                                            & "\Gallanex Computing\" _
                                            & AutoRefresh.AssemblyInfo.AsmName & "\")
            ' An empty value means no settings have been saved yet, so the settings dialog
            ' opens before the timers are loaded.
            If Me.Preferences.GetValue("Timer.AutoRefresh") = String.Empty Then
                OpenAbout()
            End If
            Me.LoadTimerSettings()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Public Sub OnUnLoad() Implements Act.UI.IPlugin.OnUnLoad
    End Sub

    '<summary>
    'Adds the menu item that opens the about window with the settings
    '</summary>
    Private Sub HostApplicationAfterLogon(ByVal Sender As Object, ByVal e As System.EventArgs)
        Try
            AddMenuItem(Gallanex_URN_ViewName, AutoRefresh.AssemblyInfo.Product & "...", AddressOf Me.OpenAbout, _
                        Me.HostApplication, 0, True, Nothing)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub HostApplicationBeforeLogoff(ByVal Sender As Object, ByVal e As System.EventArgs)
        Try
            RemoveMenuItem(Gallanex_URN_ViewName, Me.HostApplication)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    '<summary>
    'The about function brings up the About Window.  This is function is critical because it is used to set 
    'the users preferences
    '</summary>
    Public Sub OpenAbout()
        Try
            Using objFromMe As New frmAboutBox(Me.Preferences)
                objFromMe.ShowDialog(Me.HostApplication)
            End Using
            ' Timers are reloaded after the dialog closes so the new settings take effect at
            ' once.
            Me.LoadTimerSettings()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    '<summary>
    'The TimerRefresh_Tick function saves current data then refreshes your screen.  It runs off a timer that 
    'remains the same no matter what the user is doing in ACT.
    '</summary>
    Private Sub TimerRefresh_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerRefresh.Tick
        Dim p As Cursor = Cursor.Current
        Try
            If Not HostApplication Is Nothing Then
                ' Stopping and then restarting after the refresh makes the next interval count
                ' from the end of this one rather than from the last tick.
                TimerRefresh.Stop()
                Cursor.Current = Cursors.WaitCursor
                ' The comparison is exact and case-sensitive, so any value other than "TRUE",
                ' including empty, skips saving.
                If Preferences.GetValue("Timer.SaveBeforeRefresh") = "TRUE" Then
                    If Not HostApplication.ApplicationState.CurrentContact Is Nothing Then
                        HostApplication.ApplicationState.CurrentContact.Update()
                    End If
                    If Not HostApplication.ApplicationState.CurrentCompany Is Nothing Then
                        HostApplication.ApplicationState.CurrentCompany.Update()
                    End If
                    If Not HostApplication.ApplicationState.CurrentGroup Is Nothing Then
                        HostApplication.ApplicationState.CurrentGroup.Update()
                    End If
                    If Not HostApplication.ApplicationState.CurrentOpportunity Is Nothing Then
                        HostApplication.ApplicationState.CurrentOpportunity.Update()
                    End If
                End If
                HostApplication.RefreshView(HostApplication.CurrentViewName)
                TimerRefresh.Start()
                Cursor.Current = p

                If HostApplication.CurrentViewName = "Act.UI.ICalendarView" Then
                    HostApplication.RefreshView(HostApplication.CurrentViewName)
                End If
            End If

        Catch ex As Exception
            Cursor.Current = p
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            TimerRefresh.Start()
        End Try
    End Sub

    '<summary>
    'Checks how long the user has been idle and if it is longer than the set minutes it refreshes the screen
    '</summary>
    Private Sub TimerIdle_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerIdle.Tick
        Try

            ' Minutes become seconds to match IdleTime, so 2.5 gives 150. An empty or
            ' non-numeric setting makes CDec throw, and the Catch below reports it.
            Dim intTimerInterval As Decimal = 60 * CDec(Preferences.GetValue("Timer.IdleRefreshMinutes"))
            ' This is checked every 10 seconds, so the view keeps refreshing on each tick for
            ' as long as the user stays idle past the threshold.
            If Me.IdleTime > intTimerInterval Then

                HostApplication.RefreshView(HostApplication.CurrentViewName)

            End If
        Catch ex As Exception

            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    '<summary>
    'Reads the preferences file to see which timers are turned on and sets their intervals
    '</summary>
    Private Sub LoadTimerSettings()
        Try
            If Preferences.GetValue("Timer.AutoRefresh") = "TRUE" Then
                TimerRefresh.Enabled = True
                Try
                    ' Zero minutes means a 30-second refresh.
                    If CDec(Me.Preferences.GetValue("Timer.AutoRefreshMinutes")) = 0 Then
                        TimerRefresh.Interval = 30000
                    Else
                        ' Minutes become milliseconds, so 1.5 minutes gives 90000.
                        Dim xfloat As Decimal = 60000 * CDec(Me.Preferences.GetValue("Timer.AutoRefreshMinutes"))
                        TimerRefresh.Interval = Convert.ToInt32(xfloat)
                    End If
                    ' The interval never drops below 6000 ms. For example, 0.05 minutes gives
                    ' 3000 ms, which is raised to 6000.
                    If TimerRefresh.Interval < 6000 Then
                        TimerRefresh.Interval = 6000
                    End If
                Catch ex As Exception
                    TimerRefresh.Interval = 250000
                End Try
            Else
                TimerRefresh.Enabled = False

            End If
            If Preferences.GetValue("Timer.IdleRefresh") = "TRUE" Then
                TimerIdle.Enabled = True
                ' The idle check polls every 10 seconds, so an idle refresh can come up to
                ' about 10 seconds after the threshold is passed.
                TimerIdle.Interval = 10000
            Else
                TimerIdle.Enabled = False
            End If


        Catch ex As Exception

            System.Windows.Forms.MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#Region "Menu Item Helper Functions"
    Private Sub AddMenuItem(ByVal urn As String, ByVal MenuText As String, _
                  ByVal Handler As Act.UI.CommandHandler, ByVal ACTAPP As Act.UI.ActApplication, _
                  ByVal Position As Integer, ByVal HasSeperator As Boolean, ByVal ico As Drawing.Icon)
        ' Without the "Connected Menus" bar, nothing is added and no command is registered.
        If HostApplication.Explorer.CommandBarCollection("Connected Menus") Is Nothing Then
            Exit Sub
        End If
        ' Any existing item is removed first so a repeated logon does not add it twice.
        If MenuItemExists(urn, ACTAPP) = True Then
            RemoveMenuItem(urn, ACTAPP)
        End If
        Dim parentItem As Act.UI.Core.CommandBarControl
        Dim MenuItem As Act.UI.Core.CommandBarButton
        Try
            parentItem = ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection(GetParentControlURN(urn))
            MenuItem = New Act.UI.Core.CommandBarButton(MenuText, MenuText, Nothing, urn, Nothing, Nothing)
            ACTAPP.RegisterCommand(urn, Handler, Act.UI.RegisterType.Normal)
            If Not (ico Is Nothing) Then
                MenuItem.Icon = ico
                MenuItem.DisplayStyle = Act.UI.Core.CommandBarControl.ItemDisplayStyle.IconAndText
            Else
                MenuItem.DisplayStyle = Act.UI.Core.CommandBarControl.ItemDisplayStyle.Text
            End If
            ' When the parent has exactly one sub-item, a separator is always shown, whatever
            ' HasSeperator says.
            If parentItem.SubItems.Length = 1 Then
                MenuItem.HasSeparator = True
            Else
                MenuItem.HasSeparator = HasSeperator
            End If
            ' Position 0 appends the item at the end.
            If Position = 0 Then
                parentItem.AddSubItem(MenuItem)
            Else
                parentItem.AddSubItem(MenuItem, Position)
            End If
        Catch ex As Exception
            ' The original exception is kept as the inner exception.
            Throw New Exception("ACTAPPFunctions:AddMenuItem:2", ex)
        End Try
    End Sub

    Private Sub RemoveMenuItem(ByVal urn As String, ByVal ACTAPP As Act.UI.ActApplication)
        Dim item As Act.UI.Core.CommandBarControl
        Try
            If ACTAPP.Explorer.CommandBarCollection("Connected Menus") Is Nothing Then
                Exit Sub
            End If
            ' The command is revoked even when no menu item is found.
            ACTAPP.RevokeCommand(urn)
            item = ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection(urn)
            If Not item Is Nothing Then
                If urn.Substring(0, 9).ToUpper = "GALLANEX:" Then
                    ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection(GetParentControlURN(urn.Substring(9))).RemoveSubItem(item)
                Else
                    ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection(GetParentControlURN(urn)).RemoveSubItem(item)
                End If
            End If
        Catch ex As Exception
            Throw New Exception("ACTAPPFunctions:RemoveMenuItem", ex)
        End Try
    End Sub

    Private Function GetParentControlURN(ByVal urn As String) As String
        Try
            ' The parent is everything before the last "/". A urn with no "/" makes
            ' LastIndexOf return -1, and Substring then throws.
            Return urn.Substring(0, urn.LastIndexOf("/"))
        Catch ex As Exception
            Throw New Exception("ACTAPPFunctions:GetParentControlURN", ex)
        End Try
    End Function

    Public Shared Function MenuItemExists(ByVal urn As String, ByVal ACTAPP As Act.UI.ActApplication) As Boolean
        Try
            ' A missing menu bar counts as the item not existing.
            If ACTAPP.Explorer.CommandBarCollection("Connected Menus") Is Nothing Then
                Return False
            End If
            Return Not ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection(urn) Is Nothing
        Catch ex As Exception
            Throw New Exception("ACTAPPFunctions:MenuItemExists", ex)
        End Try
    End Function
#End Region

End Class
