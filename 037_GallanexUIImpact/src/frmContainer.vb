' Hosts a view control in its own window and remembers that window's position, size and maximized
' state for each view between sessions. The constructor docks the supplied view to fill the form
' and titles the form with the view name. LoadPreferences then maps that name to a preferences
' object rooted in a per-view folder under the user's documents. Load reads the saved geometry
' back, while SaveSettings writes it again on validation and on every close. Each read or write
' builds a fresh preferences object and drops it afterwards, so no preference state is held
' between calls.
Imports Act.UI
Imports Act.Framework
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Constants


Public Class frmContainer

    Dim HostApplication As ActApplication
    Dim HostFramework As ActFramework
    ''' <summary>
    ''' Late-bound holder for whichever preferences class LoadPreferences picks. It is Nothing
    ''' between calls, because Load and SaveSettings clear it after use.
    ''' </summary>
    Dim Preferences As Object
    Dim ViewName As String
    ''' <summary>
    ''' When True, a user close asks for confirmation before hiding the window. When False, the
    ''' close is cancelled with no prompt and the window stays shown.
    ''' </summary>
    Public AskToClose As Boolean = True

    Dim PreferenceFileNameAndPath As String

    ''' <summary>
    ''' View is typed as Object, so Controls.Add and the Dock assignment are resolved at runtime and
    ''' it must be a Control by then. It fills the whole client area.
    ''' </summary>
    Public Sub New(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal View As Object, ByVal ViewName As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.HostFramework = HostFramework
        Me.HostApplication = HostApplication
        Me.ViewName = ViewName
        Me.Text = ViewName

        PreferenceFileNameAndPath = PreferenceFileNameAndPath
        ' Add any initialization after the InitializeComponent() call.
        Me.Controls.Add(View)
        View.Dock = DockStyle.Fill
    End Sub

    ''' <summary>
    ''' Chooses the preferences class by an exact match on ViewName. A view with any other name gets
    ''' Nothing, so its window geometry is neither restored nor saved.
    ''' </summary>
    Private Sub LoadPreferences()
        Dim lCurrentWorkgroup As String = String.Empty
        Dim CurrentDatabase As String = String.Empty

        ' The workgroup path and database name are read only while logged on. Otherwise both stay
        ' empty and are passed to the preferences constructors that way.
        If HostFramework.IsLoggedOn Then
            lCurrentWorkgroup = HostFramework.SupplementalFileManager.Workgroup.Path.ToString
            CurrentDatabase = HostFramework.CurrentDatabase
        End If

        '########### Calendar Plus
        If ViewName = "Impact - Calendar View Plus" Then
            Preferences = New Preferences_Calendar(Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Gallanex Impact V4\\Gallanex.Views.Calendar\", lCurrentWorkgroup)
            Preferences.CurrentDatabaseName = CurrentDatabase

            '########### CompanyList Plus
        ElseIf ViewName = "Impact - Company List Plus" Then
            Preferences = New Preferences_View(Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Gallanex Impact V4\\Gallanex.Views.CompanyList\", lCurrentWorkgroup, CurrentDatabase, PermissionUtils.PermissionsKey.Company, False, _
                                                      String.Empty)

            '########### ContactList
        ElseIf ViewName = "Impact - Contact List Plus" Then
            Preferences = New Preferences_View(Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Gallanex Impact V4\\Gallanex.Views.ContactList\", lCurrentWorkgroup, CurrentDatabase, PermissionUtils.PermissionsKey.Contact, False, _
                                               String.Empty)

            '########### GroupList
        ElseIf ViewName = "Impact - Group List Plus" Then
            Preferences = New Preferences_View(Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Gallanex Impact V4\\Gallanex.Views.GroupList\", lCurrentWorkgroup, CurrentDatabase, PermissionUtils.PermissionsKey.None, False, String.Empty)

            '########### New Opportunity
        ElseIf ViewName = "Impact - Opportunity Plus" Then
            Preferences = New Preferences_OpportunityList(Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Gallanex Impact V4\\Gallanex.Views.OpportunityList\", lCurrentWorkgroup)
            Preferences.CurrentDatabaseName = CurrentDatabase

            '########## TaskList
        ElseIf ViewName = "Impact - Task List Plus" Then
            Preferences = New Preferences_TaskList(Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Gallanex Impact V4\\Gallanex.Views.TaskList\", lCurrentWorkgroup, CurrentDatabase, String.Empty)
            Preferences.CurrentDatabaseName = CurrentDatabase

        Else
            Preferences = Nothing

        End If
    End Sub


    Private Sub frmContainer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadPreferences()

            If Not Preferences Is Nothing Then
                ' X acts as the marker that geometry was saved. Without it, the designer size and
                ' location stay. The stored values are converted to integers at runtime.
                If Preferences.GetValue("FrmContainer.X") <> "" Then
                    Me.Size = New Size(Preferences.GetValue("FrmContainer.Width"), Preferences.GetValue("FrmContainer.Height"))
                    Dim pnt As New Point(Preferences.GetValue("FrmContainer.X"), Preferences.GetValue("FrmContainer.Y"))
                    ' The saved point is applied only if it lies inside some screen's bounds. For
                    ' example, a saved X of -1500 with a single screen spanning 0 to 1920 matches
                    ' nothing, so the default location is kept while the saved size still applies.
                    For Each currentScreen As Screen In Screen.AllScreens
                        If currentScreen.Bounds.Contains(pnt) Then
                            Me.Location = pnt
                            Exit For
                        End If
                    Next
                    ' The flag is compared case-insensitively against TRUE, which matches what
                    ' SaveSettings writes.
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
    ''' Runs on the Validating event and saves geometry at that point.
    ''' </summary>
    Private Sub frmDisposed(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Validating
        SaveSettings()
    End Sub

    Public Sub SaveSettings()
        Try
            LoadPreferences()
            If Not Preferences Is Nothing Then
                ' In Normal state the form's own bounds are stored. In any other state, Minimized
                ' included, the bounds of the screen holding the form are stored with Maximized
                ' set to TRUE, so the next Load sizes the window to that screen and maximizes it.
                If Me.WindowState = FormWindowState.Normal Then
                    Preferences.SetValue("FrmContainer.X", Me.Location.X)
                    Preferences.SetValue("FrmContainer.Y", Me.Location.Y)
                    Preferences.SetValue("FrmContainer.Width", Me.Size.Width)
                    Preferences.SetValue("FrmContainer.Height", Me.Size.Height)
                    Preferences.SetValue("FrmContainer.Maximized", "FALSE")
                Else
                    Preferences.SetValue("FrmContainer.X", System.Windows.Forms.Screen.FromControl(Me).Bounds.Location.X)
                    Preferences.SetValue("FrmContainer.Y", System.Windows.Forms.Screen.FromControl(Me).Bounds.Location.Y)
                    Preferences.SetValue("FrmContainer.Width", System.Windows.Forms.Screen.FromControl(Me).Bounds.Size.Width)
                    Preferences.SetValue("FrmContainer.Height", System.Windows.Forms.Screen.FromControl(Me).Bounds.Size.Height)
                    Preferences.SetValue("FrmContainer.Maximized", "TRUE")

                End If

            End If
            Preferences = Nothing
        Catch ex As Exception

        End Try
    End Sub

    Private Sub FormClosing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim closingArgs As FormClosingEventArgs = TryCast(e, FormClosingEventArgs)
        ' Closes not started by the user, such as Windows shutdown or the application exiting,
        ' save settings and return without setting Cancel, so the form really closes. CloseReason
        ' None is handled like a user close.
        If closingArgs IsNot Nothing AndAlso closingArgs.CloseReason <> CloseReason.UserClosing AndAlso closingArgs.CloseReason <> CloseReason.None Then
            SaveSettings()
            Exit Sub
        End If

        If AskToClose Then
            If MessageBox.Show("Are you sure to close?" & vbCr & vbCr & "This window will reopen when you navigate back to the view.", "Close", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                Me.Hide()
            End If
        End If

        ' A user close is always cancelled, so the form and its view are not disposed here. A Yes
        ' answer only hides the window, and a No answer leaves it open. Settings are saved in
        ' every case.
        e.Cancel = True
        SaveSettings()
    End Sub

End Class
