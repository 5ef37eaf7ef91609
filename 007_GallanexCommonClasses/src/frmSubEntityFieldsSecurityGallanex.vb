' A dialog for setting the default security access on one Act field descriptor. The constructor
' locks the database, fills the access combo and the user and team lists, and then calls
' LoadSecurity. Picking a new access level asks for confirmation and writes the default to the
' FieldDescriptorManager at once, then disables Cancel and Back. Finish, Cancel and Back each
' unlock the database. Closing the form resumes descriptor notifications and unlocks again.
#Region " Imports "

Imports Act.Framework
Imports Act.Framework.Users
Imports Act.Framework.Database
Imports Act.Framework.Teams
Imports Gallanex.Common.Utilities
#End Region

Public Class frmSubEntityFieldsSecurityGallanex

#Region " Class members "

    ''' <summary>
    ''' Supplies the database that is locked and unlocked and the field schema refreshed on unlock;
    ''' the user and team lists come from CommonPlugin.ACTFM instead.
    ''' </summary>
    Private HostFramework As ActFramework

    Private Preferences As Preferences_Impact

    Private FieldDescriptor As Act.Framework.Database.FieldDescriptor
    Private FieldDescriptorManager As Act.Framework.Database.FieldDescriptorManager

    ''' <summary>
    ''' Set to True only when LockDatabase finishes without an exception, and never reset in this
    ''' form; the constructor uses it to decide whether the combo may be used.
    ''' </summary>
    Private DatabaseLocked As Boolean

#End Region

#Region " Constructor "

    Public Sub New(ByVal HostFramework As ActFramework, ByVal FieldDescriptorManager As Act.Framework.Database.FieldDescriptorManager, ByVal FieldDescriptor As Act.Framework.Database.FieldDescriptor)

        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.HostFramework = HostFramework
        Me.FieldDescriptorManager = FieldDescriptorManager

        Me.FieldDescriptor = FieldDescriptor
        Me.txtFieldName.Text = FieldDescriptor.Name

        ' The lock is attempted before the combo is filled; if it fails, the combo is disabled, so
        ' no default can be written, but the lists still load.
        Me.LockDatabase()
        If Not Me.DatabaseLocked Then
            Me.cboAccess.Enabled = False
        End If

        Try
            Me.cboAccess.Items.Add("No Access")
            Me.cboAccess.Items.Add("Read Only")
            Me.cboAccess.Items.Add("Full Access")

            ' Maps the stored enum value to one of the three combo labels; any value outside the
            ' three cases shows as "Full Access".
            Select Case Me.FieldDescriptorManager.SecurityGetDefaultAccess(FieldDescriptor)
                Case FieldSecurityAccessEnum.None
                    Me.cboAccess.SelectedItem = "No Access"
                Case FieldSecurityAccessEnum.ReadOnly
                    Me.cboAccess.SelectedItem = "Read Only"
                Case FieldSecurityAccessEnum.FullAccess
                    Me.cboAccess.SelectedItem = "Full Access"
                Case Else
                    Me.cboAccess.SelectedItem = "Full Access"
            End Select

            ' The handler is attached only after the initial selection, so setting SelectedItem
            ' above does not prompt the user.
            AddHandler Me.cboAccess.SelectedIndexChanged, AddressOf Me.cboAccess_SelectedIndexChanged

            'Get lists of users and teams.
            Me.lbAvailUsers.Items.Clear()
            For Each user As Act.Framework.Users.User In CommonPlugin.ACTFM.Users.Users
                Me.lbAvailUsers.Items.Add(user)
            Next

            Me.lbAvailTeams.Items.Clear()
            ' This inner Try lets a failure while listing teams leave the users loaded and still
            ' reach LoadSecurity.
            Try
                For Each team As Act.Framework.Teams.Team In CommonPlugin.ACTFM.Teams.Teams
                    Me.lbAvailTeams.Items.Add(team)
                Next
            Catch ex As Exception
                'ACT odbc will throw an exception if no teams exist
            End Try

            Me.LoadSecurity()

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "LoadLists")
        End Try



    End Sub

#End Region

#Region " Event Handlers "

    ''' <summary>
    ''' Handles Closing, so after Finish has already called UnlockDatabase, the unlock and schema
    ''' refresh run a second time here.
    ''' </summary>
    Private Sub FormClosing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        ' Resumes the notices LockDatabase suspended, once, however the dialog ends.
        DescriptorBaseManager.ResumeNotification()
        Me.UnlockDatabase()

    End Sub

    Private Sub uiBtnFinish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnFinish.Click

        Try

            'Save the security here
            Me.SaveSecurity()

            Me.UnlockDatabase()

            ' Setting DialogResult to OK tells a ShowDialog caller that Finish was used; Close
            ' then raises the Closing handler.
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()

        Catch ex As Exception
            LogError.Write(ex, "uiBtnFinish_Click")
        End Try

    End Sub

    Private Sub uiBtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnCancel.Click

        Try

            Me.UnlockDatabase()

        Catch ex As Exception
            LogError.Write(ex, "uiBtnCancel_Click")
        End Try

    End Sub


    ' Set the access to new default on all users and teams
    Private Sub cboAccess_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' The handler is detached so that resetting SelectedItem in the No branch cannot
            ' re-enter this method; the Finally block attaches it again even when an error is
            ' logged.
            RemoveHandler Me.cboAccess.SelectedIndexChanged, AddressOf Me.cboAccess_SelectedIndexChanged
            ' The default button is No (Button2), so pressing Enter keeps the stored default.
            If MessageBox.Show("Do you want to change the default permission for all users?", "Security", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                Select Case Me.cboAccess.SelectedItem
                    Case "No Access"
                        Me.FieldDescriptorManager.SecuritySetDefaultAccess(Me.FieldDescriptor, FieldSecurityAccessEnum.None)
                    Case "Read Only"
                        Me.FieldDescriptorManager.SecuritySetDefaultAccess(Me.FieldDescriptor, FieldSecurityAccessEnum.ReadOnly)
                    Case "Full Access"
                        Me.FieldDescriptorManager.SecuritySetDefaultAccess(Me.FieldDescriptor, FieldSecurityAccessEnum.FullAccess)
                    Case Else
                        MessageBox.Show("Unknown FieldSecurityAccessEnum. Could not update at this time.", "Security", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Select

                ' The new default is written as soon as the user confirms, not on Finish, and
                ' Cancel and Back only unlock, so they are disabled because they could not undo
                ' it.
                Me.uiBtnCancel.Enabled = False
                Me.uiBtnBack.Enabled = False

            Else
                ' On No, the combo is re-read from the manager. For example, if the stored default
                ' is ReadOnly and the user picks "No Access" and then answers No, the combo
                ' returns to "Read Only".
                Select Case Me.FieldDescriptorManager.SecurityGetDefaultAccess(Me.FieldDescriptor)
                    Case FieldSecurityAccessEnum.None
                        Me.cboAccess.SelectedItem = "No Access"
                    Case FieldSecurityAccessEnum.ReadOnly
                        Me.cboAccess.SelectedItem = "Read Only"
                    Case FieldSecurityAccessEnum.FullAccess
                        Me.cboAccess.SelectedItem = "Full Access"
                    Case Else
                        Me.cboAccess.SelectedItem = "Full Access"
                End Select
            End If
        Catch ex As Exception
            LogError.Write(ex, "cboAccess_SelectedIndexChanged")
        Finally
            AddHandler Me.cboAccess.SelectedIndexChanged, AddressOf Me.cboAccess_SelectedIndexChanged
        End Try
    End Sub

#End Region

#Region " Private Methods "

    Private Sub LockDatabase()
        Try
            ' Notifications are suspended before the lock is attempted, so they stay suspended
            ' even if locking throws; FormClosing resumes them.
            DescriptorBaseManager.SuspendNotification()
            Me.HostFramework.Database.LockDatabase(DatabaseLockReason.SecurityConfiguration)
            Me.DatabaseLocked = True
        Catch ex As Exception
            LogError.Write(ex, "LockDatabase")
        End Try
    End Sub

    Private Sub UnlockDatabase()

        Try
            Me.HostFramework.Database.UnlockDatabase()
            ' Reloads the field schema right after unlocking, so the framework picks up any
            ' default access written while the database was locked.
            Me.HostFramework.Fields.RefreshSchema()
        Catch ex As Exception
            LogError.Write(ex, "UnlockDatabase")
        End Try

    End Sub

    ''' <summary>
    ''' Back only unlocks; it neither closes the form nor resumes notifications, which happen in
    ''' FormClosing.
    ''' </summary>
    Private Sub uiBtnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnBack.Click
        Try
            Me.UnlockDatabase()
        Catch ex As Exception
            LogError.Write(ex, "uiBtnBack_Click")
        End Try
    End Sub



#End Region

 
#Region " Security "

    ''' <summary>
    ''' Returns True unless an exception is logged, in which case it returns False;
    ''' uiBtnFinish_Click ignores the result.
    ''' </summary>
    Private Function SaveSecurity() As Boolean
        Try

            Return True

        Catch ex As Exception
            LogError.Write(ex, "SaveSecurity")
        End Try

        Return False

    End Function

    ''' <summary>
    ''' Called last in the constructor, after the combo and lists are filled; the constructor does
    ''' not use its return value.
    ''' </summary>
    Private Function LoadSecurity() As Boolean
        Try

            Return True
        Catch ex As Exception
            LogError.Write(ex, "LoadSecurity")
        End Try
        Return False

    End Function

#End Region


End Class
