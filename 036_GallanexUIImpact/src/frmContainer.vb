' Hosts one view control in a resizable window and remembers that window's position, size and
' maximized state for each view. Each load or save builds a new preferences object for the view
' name, reads or writes the FrmContainer.* keys through it, then drops it. Settings are read once
' on Load. They are written on Validating and on every close attempt, and a user close only hides
' the window so this instance can be shown again.
Imports Act.Framework
Imports Act.UI
Imports System
Imports System.ComponentModel
Imports System.Windows.Forms
Imports Gallanex.Common.Classes

Public Class frmContainer
    ''' <summary>
    ''' When False, a user close skips the question and the window stays visible. The close is still
    ''' cancelled.
    ''' </summary>
    Public AskToClose As Boolean = True
    Dim HostApplication As ActApplication
    Dim HostFramework As ActFramework
    ''' <summary>
    ''' Late-bound, so GetValue, SetValue and CurrentDatabaseName are resolved at run time against
    ''' whichever class LoadPreferences created.
    ''' </summary>
    Dim Preferences As Object
    Dim ViewName As String
    Dim PreferenceFileNameAndPath As String
    Public Sub New(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal View As Object, ByVal ViewName As String)
        MyBase.New()
        InitializeComponent()
        Me.HostFramework = HostFramework
        Me.HostApplication = HostApplication
        Me.ViewName = ViewName
        Me.Text = Me.ViewName
        Me.PreferenceFileNameAndPath = PreferenceFileNameAndPath
        Me.Controls.Add(View)
        View.Dock = DockStyle.Fill
    End Sub
    Private Sub LoadPreferences()
        'The views handle their preferences, this part simply capture the screen position and allow them to reopen the same screen
        Dim DatabaseFolder As String = String.Empty
        Dim DatabaseName As String = String.Empty

        ' With no database open, the folder and name stay empty and the preferences are built
        ' without them.
        If HostFramework.IsLoggedOn Then
            DatabaseFolder = HostFramework.SupplementalFileManager.Workgroup.Path.ToString
            DatabaseName = HostFramework.CurrentDatabase
        End If

        ' Each known view name gets its own preferences class and subfolder under the user's
        ' Documents folder.
        If ViewName Is "Impact - Calendar View Plus" Then
            Preferences = New Preferences_Calendar(Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Gallanex Impact V4\" & "\Gallanex.Views.Calendar\", DatabaseFolder)
            Preferences.CurrentDatabaseName = DatabaseName
        ElseIf ViewName Is "Impact - Company List Plus" Then
            Preferences = New Preferences_View(Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Gallanex Impact V4\" & "\Gallanex.Views.CompanyList\", DatabaseFolder, DatabaseName, CStr(3), False, String.Empty)
        ElseIf ViewName Is "Impact - Contact List Plus" Then
            Preferences = New Preferences_View(Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Gallanex Impact V4\" & "\Gallanex.Views.ContactList\", DatabaseFolder, DatabaseName, CStr(0), False, String.Empty)

        ElseIf ViewName Is "Impact - Group List Plus" Then
            Preferences = New Preferences_View(Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Gallanex Impact V4\" & "\Gallanex.Views.GroupList\", DatabaseFolder, DatabaseName, CStr(4), False, String.Empty)

        ElseIf ViewName Is "Impact - Opportunity Plus" Then
            Preferences = New Preferences_OpportunityList(Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Gallanex Impact V4\" & "\Gallanex.Views.OpportunityList\", DatabaseFolder)
            Preferences.CurrentDatabaseName = DatabaseName
        ElseIf ViewName Is "Impact - Task List Plus" Then
            Preferences = New Preferences_TaskList(Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Gallanex Impact V4\" & "\Gallanex.Views.TaskList\", DatabaseFolder, DatabaseName, String.Empty)
            Preferences.CurrentDatabaseName = DatabaseName
        Else
            ' Any other view name leaves Preferences as Nothing, so loading and saving the layout
            ' both do nothing.
            Preferences = Nothing
        End If

    End Sub
    Private Sub frmContainer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' An error while reading or converting stored values ends the load quietly and keeps
        ' whatever had already been applied.
        Try

            LoadPreferences()
            If Not Preferences Is Nothing Then
                ' An empty X means no layout was ever saved for this view, so the designer size
                ' and position are kept.
                If Preferences.GetValue("FrmContainer.X") <> String.Empty Then
                    Me.Size = New Size(Preferences.GetValue("FrmContainer.Width"), Preferences.GetValue("FrmContainer.Height"))

                    ' The saved point is used only if it lies on a currently attached screen, so a
                    ' window saved on an unplugged monitor opens at its default place. The saved
                    ' size is applied either way.
                    Dim pt As New Point(Preferences.GetValue("FrmContainer.X"), Preferences.GetValue("FrmContainer.Y"))
                    For Each screens As Screen In Screen.AllScreens
                        If screens.Bounds.Contains(pt) Then
                            Me.Location = pt
                            Exit For
                        End If
                    Next

                    If Preferences.GetValue("FrmContainer.Maximized").ToString.ToUpper = "TRUE" Then
                        Me.WindowState = FormWindowState.Maximized
                    End If
                End If
            End If
            Preferences = Nothing
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Runs on Validating, not on disposal, so the layout is also written whenever validation
    ''' fires.
    ''' </summary>
    Private Sub frmDisposed(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Validating
        Call SaveSettings()
    End Sub
    Public Sub SaveSettings()
        Try
            LoadPreferences()
            If Not Preferences Is Nothing Then
                ' A normal window stores its own bounds, for example (100, 50) at 800 by 600 gives
                ' X=100, Y=50, Width=800, Height=600, Maximized FALSE.
                If Me.WindowState = FormWindowState.Normal Then
                    Preferences.SetValue("FrmContainer.X", Me.Location.X)
                    Preferences.SetValue("FrmContainer.Y", Me.Location.Y)
                    Preferences.SetValue("FrmContainer.Width", Me.Size.Width)
                    Preferences.SetValue("FrmContainer.Height", Me.Size.Height)
                    Preferences.SetValue("FrmContainer.Maximized", "FALSE")
                Else
                    ' Any other state, minimized included, stores the bounds of the form's screen
                    ' with Maximized TRUE. A maximized window on a 1920 by 1080 screen at the
                    ' origin writes 0, 0, 1920, 1080. On load (0, 0) lies on that screen, so the
                    ' form is sized to it and then maximized.
                    Preferences.SetValue("FrmContainer.X", Screen.FromControl(Me).Bounds.Location.X)
                    Preferences.SetValue("FrmContainer.Y", Screen.FromControl(Me).Bounds.Location.Y)
                    Preferences.SetValue("FrmContainer.Width", Screen.FromControl(Me).Bounds.Size.Width)
                    Preferences.SetValue("FrmContainer.Height", Screen.FromControl(Me).Bounds.Size.Height)
                    Preferences.SetValue("FrmContainer.Maximized", "TRUE")
                End If
            End If

            Preferences = Nothing
        Catch ex As Exception

        End Try
    End Sub
    Private Sub FormClosing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim closingArgs As FormClosingEventArgs = TryCast(e, FormClosingEventArgs)
        ' A close not started by the user, such as Windows shutdown or the application exiting,
        ' saves the layout and is left to proceed. Arguments with no close reason take the user
        ' path.
        If closingArgs IsNot Nothing AndAlso closingArgs.CloseReason <> CloseReason.UserClosing AndAlso closingArgs.CloseReason <> CloseReason.None Then
            Call SaveSettings()
            Exit Sub
        End If

        If AskToClose Then
            Select Case MessageBox.Show("Are you sure to close?" & Chr(13) & Chr(13) & "This window will reopen when you navigate back to the view.", "Close", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                Case Windows.Forms.DialogResult.Yes
                    Me.Hide()
            End Select
        End If

        ' A user close is always cancelled, so the form is not disposed here. "Yes" only hides it,
        ' and "No" or AskToClose = False leaves it shown. The position is saved in every case.
        e.Cancel = True
        Call SaveSettings()
    End Sub
End Class
