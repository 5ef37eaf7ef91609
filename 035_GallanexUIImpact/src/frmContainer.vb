' The form hosts one view control, docked to fill it and titled with the view's name, and
' remembers its window position, size and maximized state for each known view. LoadPreferences
' builds a preference store from the view name, the current workgroup and the current database.
' Loading and saving each call it again and drop the store when done, so no store is kept between
' calls. A close by the user is cancelled and becomes a hide after a Yes answer, while other close
' reasons save and let the form close.
Imports Gallanex.Common.Classes
Imports Gallanex.Common
Imports Gallanex.Common.Classes.CustomControls
Imports System.Windows.Forms
Imports System.Drawing
Imports Act

Public Class frmContainer
    Inherits FormGallanex

    ''' <summary>
    ''' When False, a user close is still cancelled but no prompt appears, so the form stays
    ''' visible.
    ''' </summary>
    Public AskToClose As Boolean = True

    Dim HostApplication As Act.UI.ActApplication
    Dim HostFramework As Act.Framework.ActFramework
    ''' <summary>
    ''' Typed as Object, so GetValue, SetValue and CurrentDatabaseName are resolved at run time by
    ''' late binding. It holds a store only while a load or save call runs.
    ''' </summary>
    Dim Preferences As Object
    Dim ViewName As String
    Dim PreferenceFileNameAndPath As String

#Region " Constructor "

    ''' <summary>
    ''' View is added to Controls and docked through late binding, so at run time it must be a
    ''' Control.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal View As Object, ByVal ViewName As String)
        InitializeComponent()
        Me.HostFramework = HostFramework
        Me.HostApplication = HostApplication
        Me.ViewName = ViewName
        Me.Text = Me.ViewName
        Me.PreferenceFileNameAndPath = Me.PreferenceFileNameAndPath
        Me.Controls.Add(View)

        View.Dock = Windows.Forms.DockStyle.Fill
    End Sub

    Private Sub LoadPreferences()

        Dim CurrentWorkgroup As String = String.Empty
        Dim CurrentDatabase As String = String.Empty

        ' When no one is logged on, the workgroup and database stay as empty strings and are
        ' passed on that way.
        If HostFramework.IsLoggedOn Then
            CurrentWorkgroup = HostFramework.SupplementalFileManager.Workgroup.Path.ToString
            CurrentDatabase = HostFramework.CurrentDatabase
        End If

        ' Any view name not matched here leaves Preferences as Nothing, so both restoring and
        ' saving do nothing for that view.
        If ViewName = "Impact - Calendar View Plus" Then
            Preferences = New Preferences_Calendar(Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\\Gallanex Impact V5\Gallanex.Views.Calendar\", CurrentWorkgroup)
            ' This store's constructor takes no database name, so the name is assigned after
            ' construction.
            Preferences.CurrentDatabaseName = CurrentDatabase
        ElseIf ViewName = "Impact - Company List Plus" Then
            Preferences = New Preferences_View(Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\\Gallanex Impact V5\Gallanex.Views.CompanyList\", CurrentWorkgroup, CurrentDatabase, "COMPANY", False, String.Empty)
        ElseIf ViewName = "Impact - Contact List Plus" Then
            Preferences = New Preferences_View(Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\\Gallanex Impact V5\Gallanex.Views.ContactList\", CurrentWorkgroup, CurrentDatabase, "CONTACT", False, String.Empty)
        ElseIf ViewName = "Impact - Group List Plus" Then
            Preferences = New Preferences_View(Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\\Gallanex Impact V5\Gallanex.Views.GroupList\", CurrentWorkgroup, CurrentDatabase, "GROUP", False, String.Empty)
        ElseIf ViewName = "Impact - Opportunity Plus" Then
            Preferences = New Preferences_View(Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\\Gallanex Impact V5\Gallanex.Views.OpportunityList\", CurrentWorkgroup, CurrentDatabase, "OPPORTUNITY", False, String.Empty)
        ElseIf ViewName = "Impact - Task List Plus" Then
            Preferences = New Preferences_TaskList(Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\\Gallanex Impact V5\Gallanex.Views.TaskList\", CurrentWorkgroup, CurrentDatabase, String.Empty)
            Preferences.CurrentDatabaseName = CurrentDatabase
        Else
            Preferences = Nothing
        End If
    End Sub

#End Region

#Region " Form Events "

    Private Sub frmContainer_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Try

            Me.LoadPreferences()

            If Not Preferences Is Nothing Then
                ' An empty saved X means no geometry was ever stored, and the form keeps its
                ' default bounds.
                If Preferences.GetValue("FrmContainer.X") <> String.Empty Then
                    Me.Size = New Size(CType(Preferences.GetValue("FrmContainer.Width"), Integer), CType(Preferences.GetValue("FrmContainer.Height"), Integer))
                    Dim myPoint As New Point(CType(Preferences.GetValue("FrmContainer.X"), Integer), CType(Preferences.GetValue("FrmContainer.Y"), Integer))
                    ' The location is applied only if the saved top-left point lies on a connected
                    ' screen. For example, (2000, 100) after a monitor at x 1920 is removed leaves
                    ' the default location, while the saved size is still applied.
                    For Each currentScreen As Screen In Screen.AllScreens
                        If currentScreen.Bounds.Contains(myPoint) Then
                            Me.Location = myPoint
                            Exit For
                        End If
                    Next

                    ' Maximizing after setting the size and location means that restoring the
                    ' window returns it to the saved normal bounds.
                    If Preferences.GetValue("FrmContainer.Maximized").ToString.ToUpper = "TRUE" Then
                        Me.WindowState = FormWindowState.Maximized
                    End If

                End If
            End If
            ' Any failure, such as a stored value that is not numeric, silently abandons the rest
            ' of the restore.
            Preferences = Nothing
        Catch ex As Exception
            ' do nothing
        End Try
    End Sub

    Private Sub frmDisposed(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Validating
        SaveSettings()
    End Sub

    Public Sub SaveSettings()
        Try
            Me.LoadPreferences()

            If Not Preferences Is Nothing Then
                ' Only the Normal state records the real bounds. Maximized or Minimized records
                ' the full bounds of the current screen and writes TRUE.
                If Me.WindowState = FormWindowState.Normal Then
                    Preferences.SetValue("FrmContainer.X", Me.Location.X)
                    Preferences.SetValue("FrmContainer.Y", Me.Location.Y)
                    Preferences.SetValue("FrmContainer.Width", Me.Size.Width)
                    Preferences.SetValue("FrmContainer.Height", Me.Size.Height)
                    Preferences.SetValue("FrmContainer.Maximized", "FALSE")
                Else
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

    Private Sub FormClosing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim closingArgs As FormClosingEventArgs = TryCast(e, FormClosingEventArgs)
        ' Closes not started by the user save and return without setting Cancel, so the form
        ' really closes. CloseReason.None is handled like a user close.
        If closingArgs IsNot Nothing AndAlso closingArgs.CloseReason <> CloseReason.UserClosing AndAlso closingArgs.CloseReason <> CloseReason.None Then
            SaveSettings()
            Exit Sub
        End If

        If AskToClose = True Then
            ' Yes only hides the form, so the form and its view stay alive.
            If MessageBox.Show("Are you sure to close?" & vbCr & vbCr & "This window will reopen when you navigate back to the view.", "Close", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                Me.Hide()
            End If

        End If
        ' A user close is always cancelled; the form is only hidden when the user answers Yes.
        e.Cancel = True
        ' Settings are saved after every user close attempt, whether or not the form was hidden.
        SaveSettings()
    End Sub

#End Region

End Class
