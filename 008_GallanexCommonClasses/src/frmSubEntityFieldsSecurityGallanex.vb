' Edits field-level security for one field through a dialog with three parts: a combo for the
' default access, a grid of users and a grid of teams, each showing its access and what that
' access is based on. The constructor suspends descriptor notifications and locks the database
' before anything is shown. Closing the form resumes notifications and unlocks the database, which
' also refreshes the field schema. Edits to one user or team go through
' frmEntityDefineUserSecurity, which is given the item picked in the grid. After each change the
' grids are rebuilt from lists read fresh from the framework.
Imports System.ComponentModel
Imports Act.Framework
Imports Gallanex.Common
Imports Gallanex.Common.Utilities
Imports Act.Framework.Database
Imports Act.Framework.Users
Public Class frmSubEntityFieldsSecurityGallanex
    ''' <summary>
    ''' Host framework handle, used for the database lock, schema refreshes and the per-user and
    ''' per-team security lists of the field.
    ''' </summary>
    Private gHostFramework As Act.Framework.ActFramework
#Region " Form Fields"
    Private Preferences As Preferences_Impact
    ''' <summary>
    ''' The field being secured; every security read, write and reset in this form is made against
    ''' it.
    ''' </summary>
    Private FieldDescriptor As FieldDescriptor
    ''' <summary>
    ''' Reads and writes the field's default access for the combo, and is handed on to the edit
    ''' dialog.
    ''' </summary>
    Private FieldDescriptorManager As FieldDescriptorManager
    Private gUser As User
    ''' <summary>
    ''' Set when a user grid row is selected, and passed to the edit dialog. If no list item matches
    ''' the row, it keeps its earlier value.
    ''' </summary>
    Private gUserFieldSecurityItem As FieldSecurityAccessListItem
    ''' <summary>
    ''' Team counterpart of gUserFieldSecurityItem, set from the team grid selection.
    ''' </summary>
    Private gTeamFieldSecurityItem As FieldSecurityAccessListItem
#End Region
    ''' <summary>
    ''' Fields are assigned before LockDatabase runs, because locking needs gHostFramework. The
    ''' grids are filled later, in Load, not here.
    ''' </summary>
    Public Sub New(ByVal HostFramework As Act.Framework.ActFramework, ByVal FieldDescriptorManager As FieldDescriptorManager, ByVal FieldDescriptor As FieldDescriptor)
        'This method loads the form.
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        'local objects for use in form
        gHostFramework = HostFramework
        Me.FieldDescriptorManager = FieldDescriptorManager
        Me.FieldDescriptor = FieldDescriptor
        txtFieldName.Text = FieldDescriptor.Name
        'Code for master switches and permissions
        LockDatabase()
        Try
            ' Display current global security settings
            cboAccess.Items.Add("No Access")
            cboAccess.Items.Add("Read Only")
            cboAccess.Items.Add("Full Access")
            ' Maps the stored default to a combo label. For example, a stored ReadOnly default
            ' shows "Read Only". Any value outside the three known ones falls back to "Full
            ' Access".
            Select Case Me.FieldDescriptorManager.SecurityGetDefaultAccess(FieldDescriptor)
                Case FieldSecurityAccessEnum.NoAccess
                    cboAccess.SelectedItem = "No Access"
                Case FieldSecurityAccessEnum.ReadOnly
                    cboAccess.SelectedItem = "Read Only"
                Case FieldSecurityAccessEnum.FullAccess
                    cboAccess.SelectedItem = "Full Access"
                Case Else
                    cboAccess.SelectedItem = "Full Access"
            End Select
            ' The handler is attached only after the first SelectedItem is set, so that setting
            ' the value in code does not raise the change prompt.
            AddHandler Me.cboAccess.SelectedIndexChanged, AddressOf Me.cboAccess_SelectedIndexChanged
        Catch ex As Exception
            LogError.Write(ex, "LoadLists")
        End Try
    End Sub
    ''' <summary>
    ''' Builds both grids once the form is loading, after the constructor has taken the lock.
    ''' </summary>
    Private Sub frmSubEntityFieldsSecurityGallanex_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            'Display users and teams
            GridLoadUsers()
            GridLoadTeams()
        Catch ex As Exception
            LogError.Write(ex, "frmSubEntityFieldsSecurityGallanex_Load")
        End Try
    End Sub
    ''' <summary>
    ''' Runs on every close, including the one from Finish. UnlockDatabase also refreshes the
    ''' schema, so changes made while the database was locked are reloaded.
    ''' </summary>
    Private Sub FormClosing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Resumes the notices LockDatabase suspended, once, however the dialog ends.
        Act.Framework.Database.DescriptorBaseManager.ResumeNotification()
        UnlockDatabase()
    End Sub
    ''' <summary>
    ''' Setting DialogResult before Close lets the caller read OK. Close then raises Closing, which
    ''' releases the lock.
    ''' </summary>
    Private Sub uiBtnFinish_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnFinish.Click
        Try
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            LogError.Write(ex, "uiBtnFinish_Click")
        End Try
    End Sub
 
    ''' <summary>
    ''' Unlocks the database and reloads the schema. This handler does not close the form itself.
    ''' </summary>
    Private Sub uiBtnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnCancel.Click
        Try
            UnlockDatabase()
        Catch ex As Exception
            LogError.Write(ex, "uiBtnCancel_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Notifications are suspended before the lock is taken, with ModifyingFieldSecurity as the
    ''' lock reason. Errors are only logged, so the form still opens if locking fails.
    ''' </summary>
    Private Sub LockDatabase()
        Try
            Act.Framework.Database.DescriptorBaseManager.SuspendNotification()


            gHostFramework.Database.LockDatabase(Act.Framework.DatabaseLockReason.ModifyingFieldSecurity)

        Catch ex As Exception
            LogError.Write(ex, "LockDatabase")
        End Try
    End Sub
    Private Sub UnlockDatabase()
        Try
            ' Unlocking comes first and the schema refresh follows, so the refresh reads the
            ' security settings written while the lock was held.
            gHostFramework.Database.UnlockDatabase()

            gHostFramework.Fields.RefreshSchema()
        Catch ex As Exception
            LogError.Write(ex, "UnlockDatabase")
        End Try
    End Sub
    ''' <summary>
    ''' Asks before applying a new default to all users. The default button is No, so pressing Enter
    ''' leaves the stored default unchanged.
    ''' </summary>
    Private Sub cboAccess_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Detaches itself so that setting SelectedItem again below does not re-enter this
            ' handler and prompt twice. The Finally block reattaches it on every path, including
            ' after an exception.
            RemoveHandler Me.cboAccess.SelectedIndexChanged, AddressOf Me.cboAccess_SelectedIndexChanged
            If MessageBox.Show("Do you want to change the default permission for all users?", "Security", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                Select Case cboAccess.SelectedItem
                    Case "No Access"
                        Me.FieldDescriptorManager.SecuritySetDefaultAccess(Me.FieldDescriptor, FieldSecurityAccessEnum.NoAccess)
                    Case "Read Only"
                        Me.FieldDescriptorManager.SecuritySetDefaultAccess(Me.FieldDescriptor, FieldSecurityAccessEnum.ReadOnly)
                    Case "Full Access"
                        Me.FieldDescriptorManager.SecuritySetDefaultAccess(Me.FieldDescriptor, FieldSecurityAccessEnum.FullAccess)
                    Case Else
                        MessageBox.Show("Unknown FieldSecurityAccessEnum. Could not update at this time.", "Security", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Select
                ' The new default is already written through the manager, so Cancel and Back are
                ' disabled from here on.
                uiBtnCancel.Enabled = False
                uiBtnBack.Enabled = False
                ' Users and teams whose access is based on the default can now show a different
                ' access, so both grids are rebuilt.
                GridLoadUsers()  'redisplay user info
                GridLoadTeams()  'redisplay team info
            Else
                ' On No, the combo goes back to the stored value. For example, if the stored
                ' default is NoAccess and "Read Only" was picked, the combo returns to "No
                ' Access".
                Select Case FieldDescriptorManager.SecurityGetDefaultAccess(FieldDescriptor)
                    Case Act.Framework.Database.FieldSecurityAccessEnum.NoAccess
                        cboAccess.SelectedItem = ("No Access")
                    Case Act.Framework.Database.FieldSecurityAccessEnum.ReadOnly
                        cboAccess.SelectedItem = ("Read Only")
                    Case Act.Framework.Database.FieldSecurityAccessEnum.FullAccess
                        cboAccess.SelectedItem = ("Full Access")
                    Case Else
                        cboAccess.SelectedItem = ("Full Access")
                End Select
            End If

        Catch ex As Exception
            LogError.Write(ex, "cboAccess_SelectedIndexChanged")
        Finally
            AddHandler Me.cboAccess.SelectedIndexChanged, AddressOf Me.cboAccess_SelectedIndexChanged
        End Try
    End Sub

    Private Sub uiBtnBack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnBack.Click
        Try
            UnlockDatabase()
        Catch ex As Exception
            LogError.Write(ex, "uiBtnBack_Click")
        End Try
    End Sub
#Region "Code for permissions data grid"
    ''' <summary>
    ''' Finds the selected user by matching the grid's UserName cell against the names in a freshly
    ''' read user list, and takes the first match. The Edit button is enabled only while a row is
    ''' selected.
    ''' </summary>
    Private Sub GridEX1_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX1.SelectionChanged
        If GridEX1.SelectedItems.Count > 0 Then
            uiBtnEditUser.Enabled = True

            Dim FieldUsers = gHostFramework.Fields.SecurityGetUsers(Me.FieldDescriptor)
            For Each FieldSecurityAccessListItem As FieldSecurityAccessListItem In FieldUsers
                If GridEX1.GetRow.DataRow.Item("UserName") = FieldSecurityAccessListItem.Name Then
                    gUserFieldSecurityItem = FieldSecurityAccessListItem
                    Exit For
                End If
            Next
        Else
            uiBtnEditUser.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Opens the editor for the remembered user item. Reset is enabled only if the editor reports a
    ''' change. The user grid is rebuilt afterwards in either case.
    ''' </summary>
    Private Sub GridEX1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX1.DoubleClick
        Try
            Dim frmEntityDefineUserSecurity As New frmEntityDefineUserSecurity("Users", gHostFramework, gUserFieldSecurityItem, FieldDescriptor, FieldDescriptorManager)
            frmEntityDefineUserSecurity.ShowDialog()

            If frmEntityDefineUserSecurity.Changed = True Then
                uibtnResetUser.Enabled = True
            End If
            GridLoadUsers()
        Catch ex As Exception
            LogError.Write(ex, "GridEX1_DoubleClick")
        End Try
    End Sub
    ''' <summary>
    ''' Does the same as a double-click on the user grid.
    ''' </summary>
    Private Sub uiBtnEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnEditUser.Click
        Try
            'Code to display form to edit user permission selected
            Dim frmEntityDefineUserSecurity As New frmEntityDefineUserSecurity("Users", gHostFramework, gUserFieldSecurityItem, FieldDescriptor, FieldDescriptorManager)
            frmEntityDefineUserSecurity.ShowDialog()

            If frmEntityDefineUserSecurity.Changed = True Then
                uibtnResetUser.Enabled = True
            End If
            GridLoadUsers()
            'when completed execute a grid refresh to show changes to users and permissions
        Catch ex As Exception
            LogError.Write(ex, "uiBtnEdit_Click")
        End Try
    End Sub
    
    ''' <summary>
    ''' Passes the field's full current user list to SecurityResetUsers, then refreshes the schema
    ''' and rebuilds the grid. The button is disabled after GridLoadUsers runs, so it ends up
    ''' disabled even though the reload may enable it again.
    ''' </summary>
    Private Sub uibtnResetUser_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uibtnResetUser.Click
        Try
            gHostFramework.Fields.SecurityResetUsers(FieldDescriptor, gHostFramework.Fields.SecurityGetUsers(Me.FieldDescriptor))
            gHostFramework.Fields.RefreshSchema(False)
            GridLoadUsers()
            uibtnResetUser.Enabled = False
        Catch ex As Exception
            LogError.Write(ex, "uibtnResetUser_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Team version of the user selection lookup: it matches on the TeamName cell and enables the
    ''' team Edit button.
    ''' </summary>
    Private Sub GridEX2_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX2.SelectionChanged
        Try
            If GridEX2.SelectedItems.Count > 0 Then
                btnEditTeam.Enabled = True
                Dim FieldTeams = gHostFramework.Fields.SecurityGetTeams(Me.FieldDescriptor)
                For Each FieldSecurityAccessListItem As FieldSecurityAccessListItem In FieldTeams
                    If GridEX2.GetRow.DataRow.Item("TeamName") = FieldSecurityAccessListItem.Name Then
                        gTeamFieldSecurityItem = FieldSecurityAccessListItem
                        Exit For
                    End If
                Next
            Else
                btnEditTeam.Enabled = False
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX2_SelectionChanged")
        End Try
    End Sub
    ''' <summary>
    ''' Both grids are reloaded because changing a team's access can change users whose access is
    ''' based on that team.
    ''' </summary>
    Private Sub GridEX2_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX2.DoubleClick
        Try
            Dim frmEntityDefineUserSecurity As New frmEntityDefineUserSecurity("Teams", gHostFramework, gTeamFieldSecurityItem, FieldDescriptor, FieldDescriptorManager)
            frmEntityDefineUserSecurity.ShowDialog()

            If frmEntityDefineUserSecurity.Changed = True Then
                btnResetTeam.Enabled = True
            End If
            GridLoadUsers()
            GridLoadTeams()
        Catch ex As Exception
            LogError.Write(ex, "GridEX2_DoubleClick")
        End Try
    End Sub
    ''' <summary>
    ''' Does the same as a double-click on the team grid.
    ''' </summary>
    Private Sub btnEditTeam_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEditTeam.Click
        Try
            'Code to display form to edit team permission selected
            Dim frmEntityDefineUserSecurity As New frmEntityDefineUserSecurity("Teams", gHostFramework, gTeamFieldSecurityItem, FieldDescriptor, FieldDescriptorManager)
            frmEntityDefineUserSecurity.ShowDialog()

            If frmEntityDefineUserSecurity.Changed = True Then
                btnResetTeam.Enabled = True
            End If
            GridLoadUsers()
            GridLoadTeams()
            'when completed execute a grid refresh to show changes to teams and permissions
        Catch ex As Exception
            LogError.Write(ex, "btnEditTeam_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Resets every team in the field's current team list. Users are reloaded as well, because
    ''' their team-based access may change. The button is disabled after the reload.
    ''' </summary>
    Private Sub btnResetTeam_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnResetTeam.Click
        Try
            gHostFramework.Fields.SecurityResetTeams(FieldDescriptor, gHostFramework.Fields.SecurityGetTeams(Me.FieldDescriptor))
            gHostFramework.Fields.RefreshSchema(False)
            GridLoadTeams()
            GridLoadUsers()
            btnResetTeam.Enabled = False
        Catch ex As Exception
            LogError.Write(ex, "btnResetTeam_Click")
        End Try
    End Sub
#Region "method to load the user grid on the form"
    ''' <summary>
    ''' Builds an unbound three-column DataTable with one row per user. Access and Permission values
    ''' are turned into labels, and any value outside the listed cases gives an empty cell. For
    ''' example, an item with ReadOnly access and TeamAccess permission becomes the row (name, "Read
    ''' Only", "Team Permission").
    ''' </summary>
    Private Sub GridLoadUsers()
        Try
            'set user grid to datatable i.e not bound
            Dim userData As New DataTable
            Dim column As DataColumn
            column = New DataColumn
            column.ColumnName = "UserName"
            userData.Columns.Add(column)
            column = New DataColumn
            column.ColumnName = "Access"
            userData.Columns.Add(column)
            column = New DataColumn
            column.ColumnName = "BasedOn"
            userData.Columns.Add(column)
            Dim UserPermission As String
            For Each FieldSecurityAccessListItem As FieldSecurityAccessListItem In gHostFramework.Fields.SecurityGetUsers(FieldDescriptor)
                ' Cleared for each item so a label from the previous user cannot carry over.
                UserPermission = String.Empty
                Select Case FieldSecurityAccessListItem.Access
                    Case FieldSecurityAccessEnum.NoAccess
                        UserPermission = "No Access"
                    Case FieldSecurityAccessEnum.ReadOnly
                        UserPermission = "Read Only"
                    Case FieldSecurityAccessEnum.FullAccess
                        UserPermission = "Full Access"
                End Select

                Dim UserBasedon As String = String.Empty

                Select Case FieldSecurityAccessListItem.Permission
                    Case FieldSecurityPermissionEnum.DefaultAccess
                        UserBasedon = "Default Permission"
                    Case FieldSecurityPermissionEnum.TeamAccess
                        UserBasedon = "Team Permission"
                    Case FieldSecurityPermissionEnum.UserAccess
                        UserBasedon = "User Permission"
                        ' Any user holding their own permission enables Reset. This method only
                        ' ever enables the button and never disables it.
                        uibtnResetUser.Enabled = True
                End Select
                'Populate Table
                userData.Rows.Add(New Object() {FieldSecurityAccessListItem.Name, UserPermission, UserBasedon})
            Next
            ' Each call binds a new table, replacing the rows shown before.
            GridEX1.SetDataBinding(userData, "")
            GridEX1.Refresh()
        Catch ex As Exception
            LogError.Write(ex, "GridLoadUsers")
        End Try
    End Sub
#End Region
#Region "method to load the team grid on the form"
    ''' <summary>
    ''' Same construction as GridLoadUsers, over the field's teams, using a TeamName column.
    ''' </summary>
    Private Sub GridLoadTeams()
        Try
            'bit of a maintenance issue here in the permissions are modified in the ACT.Framework you have to 
            'read through the code here. Next version need to link them together better if i don't get it 
            'called by another button
            Dim TeamData As New DataTable
            Dim column As DataColumn
            column = New DataColumn
            column.ColumnName = "TeamName"
            TeamData.Columns.Add(column)
            column = New DataColumn
            column.ColumnName = "Access"
            TeamData.Columns.Add(column)
            column = New DataColumn
            column.ColumnName = "BasedOn"
            TeamData.Columns.Add(column)
            Dim TeamPermission As String
            For Each FieldSecurityAccessListItem As FieldSecurityAccessListItem In gHostFramework.Fields.SecurityGetTeams(FieldDescriptor)
                TeamPermission = String.Empty
                Select Case FieldSecurityAccessListItem.Access
                    Case FieldSecurityAccessEnum.NoAccess
                        TeamPermission = "No Access"
                    Case FieldSecurityAccessEnum.ReadOnly
                        TeamPermission = "Read Only"
                    Case FieldSecurityAccessEnum.FullAccess
                        TeamPermission = "Full Access"
                End Select
                Dim TeamBasedOn As String = String.Empty
                Select Case FieldSecurityAccessListItem.Permission
                    Case FieldSecurityPermissionEnum.DefaultAccess
                        TeamBasedOn = "Default Permission"
                    Case FieldSecurityPermissionEnum.TeamAccess
                        TeamBasedOn = "Team Permission"
                        ' Any team holding its own permission enables the team Reset button, which
                        ' this method never disables.
                        btnResetTeam.Enabled = True
                    Case FieldSecurityPermissionEnum.UserAccess
                        TeamBasedOn = "User Permission"
                End Select
                'Populate Table
                TeamData.Rows.Add(New Object() {FieldSecurityAccessListItem.Name, TeamPermission, TeamBasedOn})
            Next
            'end of team permissions gathering
            GridEX2.SetDataBinding(TeamData, "")
            ' Redraws the team grid after the new table is bound.
            GridEX2.Refresh()
        Catch ex As Exception
            LogError.Write(ex, "GridLoadTeams")
        End Try
    End Sub
#End Region
#End Region
End Class
