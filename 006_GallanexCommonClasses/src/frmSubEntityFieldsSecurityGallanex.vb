' Edits field-level security for one field: a combo sets the default access for everyone, and two
' grids list each user's and team's access and what it is based on. The constructor suspends
' descriptor notifications and locks the database for field configuration before anything is
' shown. The Closing handler resumes notifications and unlocks, and Cancel and Back also unlock.
' Confirming a combo change writes the default through the field descriptor manager and reloads
' both grids. Selecting a grid row caches the matching access list item in a field, which the edit
' buttons and double-clicks pass to frmEntityDefineUserSecurity. The reset buttons clear all user
' or team overrides.
Imports Gallanex.Common.Utilities

Public Class frmSubEntityFieldsSecurityGallanex
    Private gHostFramework As Act.Framework.ActFramework
    Private Preferences As Preferences_Impact
    Private FieldDescriptor As Act.Framework.Database.FieldDescriptor
    Private FieldDescriptorManager As Act.Framework.Database.FieldDescriptorManager
    Private gUser As Act.Framework.Users.User
    ''' <summary>
    ''' Set by the grid selection handlers to the list item whose name matches the selected row. It
    ''' keeps an earlier value when no name matches, and it is Nothing until a row has been
    ''' selected.
    ''' </summary>
    Private gUserFieldSecurityItem, gTeamFieldSecurityItem As Act.Framework.Database.FieldSecurityAccessListItem
    ''' <summary>
    ''' True only when the lock call in LockDatabase returned without throwing. The constructor
    ''' reads it to decide whether the combo stays editable.
    ''' </summary>
    Private DatabaseLocked As Boolean

#Region "Loads, Closing & Steps"

    ''' <summary>
    ''' Order matters here: the lock is taken before the combo is filled, and the change handler is
    ''' attached only after the initial selection. This way, showing the stored default does not
    ''' raise the confirmation prompt.
    ''' </summary>
    Public Sub New(ByVal HostFramework As Act.Framework.ActFramework, ByVal FieldDescriptorManager As Act.Framework.Database.FieldDescriptorManager, ByVal FieldDescriptor As Act.Framework.Database.FieldDescriptor)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        gHostFramework = HostFramework

        'Initialisation
        Me.FieldDescriptorManager = FieldDescriptorManager
        Me.FieldDescriptor = FieldDescriptor
        Me.txtFieldName.Text = FieldDescriptor.Name
        LockDatabase()
        ' Without the lock the default permission is shown but cannot be changed.
        If Not DatabaseLocked Then Me.cboAccess.Enabled = False

        Try
            ' These three labels must match exactly the strings compared in
            ' cboAccess_SelectedIndexChanged, and the grid loaders use the same wording.
            Me.cboAccess.Items.Add("No Access")
            Me.cboAccess.Items.Add("Read Only")
            Me.cboAccess.Items.Add("Full Access")

            Select Case Me.FieldDescriptorManager.SecurityGetDefaultAccess(FieldDescriptor)
                Case Act.Framework.Database.FieldSecurityAccessEnum.NoAccess
                    Me.cboAccess.SelectedItem = "No Access"
                Case Act.Framework.Database.FieldSecurityAccessEnum.ReadOnly
                    Me.cboAccess.SelectedItem = "Read Only"
                Case Act.Framework.Database.FieldSecurityAccessEnum.FullAccess
                    Me.cboAccess.SelectedItem = "Full Access"
                ' Any value outside the three known ones is shown as Full Access.
                Case Else
                    Me.cboAccess.SelectedItem = "Full Access"
            End Select

            AddHandler Me.cboAccess.SelectedIndexChanged, AddressOf cboAccess_SelectedIndexChanged

        Catch ex As Exception
            LogError.Write(ex, "LoadLists")
        End Try

    End Sub

    ''' <summary>
    ''' Both grids are filled on Load, each reading the current security lists from the framework.
    ''' </summary>
    Private Sub frmSubEntityFieldsSecurityGallanex_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            GridLoadUsers()
            GridLoadTeams()

        Catch ex As Exception
            LogError.Write(ex, "frmSubEntityFieldsSecurityGallanex_Load")

        End Try

    End Sub

    ''' <summary>
    ''' Runs for Finish, Cancel and closing the window, so every way out releases the lock and
    ''' resumes the notices LockDatabase suspended.
    ''' </summary>
    Private Sub FormClosing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' SuspendNotification runs before the lock attempt in LockDatabase, so notices are resumed
        ' here whether or not the lock itself succeeded.
        Act.Framework.Database.DescriptorBaseManager.ResumeNotification()
        UnlockDatabase()
    End Sub

    Private Sub uiBtnFinish_Click(sender As Object, e As EventArgs) Handles uiBtnFinish.Click
        Try
            ' Finish itself writes nothing, because the default access is written when the combo
            ' change is confirmed. Closing then runs the Closing handler, which unlocks.
            Me.DialogResult = DialogResult.OK
            Me.Close()

        Catch ex As Exception
            LogError.Write(ex, "uiBtnFinish_Click")

        End Try
    End Sub

    Private Sub uiBtnCancel_Click(sender As Object, e As EventArgs) Handles uiBtnCancel.Click
        Try
            ' Unlocks and refreshes the schema; UnlockDatabase is also called from the Closing
            ' handler.
            UnlockDatabase()

        Catch ex As Exception
            LogError.Write(ex, "uiBtnCancel_Click")

        End Try

    End Sub

#End Region

#Region "Functions"

    ''' <summary>
    ''' Suspends descriptor notifications first, then asks the host database for a
    ''' field-configuration lock. If either call throws, the error is logged and DatabaseLocked
    ''' stays False.
    ''' </summary>
    Private Sub LockDatabase()
        Try
            Act.Framework.Database.DescriptorBaseManager.SuspendNotification()

            gHostFramework.Database.LockDatabase(Act.Framework.DatabaseLockReason.FieldConfiguration)
            DatabaseLocked = True

        Catch Ex As Exception
            LogError.Write(Ex, "LockDatabase")

        End Try
    End Sub

    ''' <summary>
    ''' Unlocks, then refreshes the field schema so the host reads the security changes made while
    ''' locked. Any failure is logged and not rethrown.
    ''' </summary>
    Private Sub UnlockDatabase()

        Try
            gHostFramework.Database.UnlockDatabase()

            gHostFramework.Fields.RefreshSchema()

        Catch Ex As Exception
            LogError.Write(Ex, "UnlockDatabase")

        End Try

    End Sub

#End Region

#Region "Default Security"

    ''' <summary>
    ''' Runs only for changes after construction, since the constructor attaches it after setting
    ''' the initial item.
    ''' </summary>
    Private Sub cboAccess_SelectedIndexChanged(sender As Object, e As EventArgs)

        Try
            ' The handler is detached while prompting, so that reverting the combo in the No
            ' branch does not run this handler again. It is reattached in Finally, also after an error.
            RemoveHandler Me.cboAccess.SelectedIndexChanged, AddressOf cboAccess_SelectedIndexChanged

            If MessageBox.Show("Do you want to change the default permission for all users?", "Security", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

                ' Compares the selected label strings. An item outside the three labels reports an
                ' error and writes nothing, but the buttons below are still disabled and the grids
                ' reloaded.
                Select Case Me.cboAccess.SelectedItem
                    Case "No Access"
                        FieldDescriptorManager.SecuritySetDefaultAccess(FieldDescriptor, Act.Framework.Database.FieldSecurityAccessEnum.NoAccess)
                    Case "Read Only"
                        FieldDescriptorManager.SecuritySetDefaultAccess(FieldDescriptor, Act.Framework.Database.FieldSecurityAccessEnum.ReadOnly)
                    Case "Full Access"
                        FieldDescriptorManager.SecuritySetDefaultAccess(FieldDescriptor, Act.Framework.Database.FieldSecurityAccessEnum.FullAccess)
                    Case Else
                        MessageBox.Show("Unknown FieldSecurityAccessEnum. Could not update at this time.", "Security", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Select

                ' After a confirmed change, Cancel and Back are disabled, leaving Finish or
                ' closing the window as the ways to end the dialog.
                Me.uiBtnCancel.Enabled = False
                Me.uiBtnBack.Enabled = False

                ' Both grids are rebuilt so rows based on the default permission show what the
                ' framework now reports.
                GridLoadUsers()
                GridLoadTeams()

            Else
                ' On No, the combo is put back to the stored default using the same mapping as the
                ' constructor, with unknown values shown as Full Access.
                Select Case FieldDescriptorManager.SecurityGetDefaultAccess(FieldDescriptor)
                    Case Act.Framework.Database.FieldSecurityAccessEnum.NoAccess
                        Me.cboAccess.SelectedItem = "No Access"
                    Case Act.Framework.Database.FieldSecurityAccessEnum.ReadOnly
                        Me.cboAccess.SelectedItem = "Read Only"
                    Case Act.Framework.Database.FieldSecurityAccessEnum.FullAccess
                        Me.cboAccess.SelectedItem = "Full Access"
                    Case Else
                        Me.cboAccess.SelectedItem = "Full Access"
                End Select

            End If

        Catch ex As Exception
            LogError.Write(ex, "cboAccess_SelectedIndexChanged")

        Finally
            AddHandler Me.cboAccess.SelectedIndexChanged, AddressOf cboAccess_SelectedIndexChanged
        End Try

    End Sub

#End Region

#Region "User Security"

    Private Sub uiBtnBack_Click(sender As Object, e As EventArgs) Handles uiBtnBack.Click
        Try
            ' Back only unlocks and refreshes the schema; nothing here closes the form or moves to
            ' another step.
            UnlockDatabase()

        Catch ex As Exception
            LogError.Write(ex, "uiBtnBack_Click")

        End Try

    End Sub

    Private Sub GridEX1_SelectionChanged(sender As Object, e As EventArgs) Handles GridEX1.SelectionChanged

        ' The user access list is fetched again on every selection change and searched by name
        ' against the UserName column of the selected row. That column name must match the one
        ' created in GridLoadUsers.
        If GridEX1.SelectedItems.Count > 0 Then
            Me.uiBtnEditUser.Enabled = True
            Dim Users() As Act.Framework.Database.FieldSecurityAccessListItem = gHostFramework.Fields.SecurityGetUsers(Me.FieldDescriptor)
            For Each u In Users
                If GridEX1.GetRow().DataRow.item("UserName") = u.Name Then
                    ' If no item matches, the previously cached item stays in place.
                    gUserFieldSecurityItem = u
                    Exit For
                End If
            Next
        Else
            Me.uiBtnEditUser.Enabled = False
        End If

    End Sub

    Private Sub GridEX1_DoubleClick(sender As Object, e As EventArgs) Handles GridEX1.DoubleClick

        Try
            ' Passes whatever item is cached. If the child dialog reports Changed, Reset is
            ' enabled, and the user grid is reloaded either way.
            Dim frm As New frmEntityDefineUserSecurity("Users", gHostFramework, gUserFieldSecurityItem, FieldDescriptor, FieldDescriptorManager)
            frm.ShowDialog()
            If frm.Changed = True Then Me.uibtnResetUser.Enabled = True
            GridLoadUsers()

        Catch ex As Exception
            LogError.Write(ex, "GridEX1_DoubleClick")
        End Try

    End Sub

    Private Sub uiBtnEdit_Click(sender As Object, e As EventArgs) Handles uiBtnEditUser.Click

        Try
            ' Same flow as the double-click handler above.
            Dim frm As New frmEntityDefineUserSecurity("Users", gHostFramework, gUserFieldSecurityItem, FieldDescriptor, FieldDescriptorManager)
            frm.ShowDialog()
            If frm.Changed = True Then Me.uibtnResetUser.Enabled = True
            GridLoadUsers()

        Catch ex As Exception
            LogError.Write(ex, "uiBtnEdit_Click")
        End Try

    End Sub

    Private Sub uibtnResetUser_Click(sender As Object, e As EventArgs) Handles uibtnResetUser.Click
        Try
            'Remove all user specific permission settings
            gHostFramework.Fields.SecurityResetUsers(Me.FieldDescriptor, gHostFramework.Fields.SecurityGetUsers(Me.FieldDescriptor))
            gHostFramework.Fields.RefreshSchema(False)
            GridLoadUsers()

            ' Disabled after the reload, which overrides any re-enable GridLoadUsers did for rows
            ' still based on User Permission.
            Me.uibtnResetUser.Enabled = False

        Catch ex As Exception
            LogError.Write(ex, "uibtnResetUser_Click")
        End Try

    End Sub

#End Region

#Region "Team Security"

    Private Sub GridEX2_SelectionChanged(sender As Object, e As EventArgs) Handles GridEX2.SelectionChanged
        Try
            If GridEX2.SelectedItems.Count > 0 Then
                Me.btnEditTeam.Enabled = True
                ' Same name lookup as the user grid, against the TeamName column. Here the whole
                ' body sits in Try, so a failed lookup is logged.
                Dim Teams() As Act.Framework.Database.FieldSecurityAccessListItem = gHostFramework.Fields.SecurityGetTeams(Me.FieldDescriptor)
                For Each t In Teams
                    If GridEX2.GetRow().DataRow.item("TeamName") = t.Name Then
                        gTeamFieldSecurityItem = t
                        Exit For
                    End If
                Next
            Else
                Me.btnEditTeam.Enabled = False
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX2_SelectionChanged")
        End Try
    End Sub

    Private Sub GridEX2_DoubleClick(sender As Object, e As EventArgs) Handles GridEX2.DoubleClick

        Try
            ' Team edits reload the user grid too, since user rows can be based on Team
            ' Permission.
            Dim frm As New frmEntityDefineUserSecurity("Teams", gHostFramework, gTeamFieldSecurityItem, FieldDescriptor, FieldDescriptorManager)
            frm.ShowDialog()
            If frm.Changed = True Then Me.btnResetTeam.Enabled = True
            GridLoadUsers()
            GridLoadTeams()

        Catch ex As Exception
            LogError.Write(ex, "GridEX2_DoubleClick")
        End Try

    End Sub

    Private Sub btnEditTeam_Click(sender As Object, e As EventArgs) Handles btnEditTeam.Click

        Try
            ' Same flow as the team double-click handler above.
            Dim frm As New frmEntityDefineUserSecurity("Teams", gHostFramework, gTeamFieldSecurityItem, FieldDescriptor, FieldDescriptorManager)
            frm.ShowDialog()
            If frm.Changed = True Then Me.btnResetTeam.Enabled = True
            GridLoadUsers()
            GridLoadTeams()

        Catch ex As Exception
            LogError.Write(ex, "btnEditTeam_Click")
        End Try

    End Sub

    Private Sub btnResetTeam_Click(sender As Object, e As EventArgs) Handles btnResetTeam.Click

        Try
            'Remove all team specific permission settings
            gHostFramework.Fields.SecurityResetTeams(Me.FieldDescriptor, gHostFramework.Fields.SecurityGetTeams(Me.FieldDescriptor))
            gHostFramework.Fields.RefreshSchema(False)
            GridLoadTeams()
            GridLoadUsers()

            ' Disabled after the reloads, overriding any re-enable GridLoadTeams did for rows
            ' still based on Team Permission.
            Me.btnResetTeam.Enabled = False

        Catch ex As Exception
            LogError.Write(ex, "btnResetTeam_Click")
        End Try

    End Sub

#End Region

#Region "Grid Loads"

    ''' <summary>
    ''' Builds a fresh three-column table of strings on every call and rebinds GridEX1 to it,
    ''' replacing the earlier binding.
    ''' </summary>
    Private Sub GridLoadUsers()

        Try
            'Datatable
            Dim dt As New DataTable
            Dim Col As DataColumn

            'Columns
            Col = New DataColumn
            Col.ColumnName = "UserName"
            dt.Columns.Add(Col)

            Col = New DataColumn
            Col.ColumnName = "Access"
            dt.Columns.Add(Col)

            Col = New DataColumn
            Col.ColumnName = "BasedOn"
            dt.Columns.Add(Col)

            Dim Users() As Act.Framework.Database.FieldSecurityAccessListItem = gHostFramework.Fields.SecurityGetUsers(Me.FieldDescriptor)
            For Each u In Users

                'Access
                Dim Access As String = String.Empty
                ' Values outside the three known cases leave Access empty, unlike the combo, which
                ' falls back to Full Access.
                Select Case u.Access
                    Case Act.Framework.Database.FieldSecurityAccessEnum.NoAccess
                        Access = "No Access"
                    Case Act.Framework.Database.FieldSecurityAccessEnum.ReadOnly
                        Access = "Read Only"
                    Case Act.Framework.Database.FieldSecurityAccessEnum.FullAccess
                        Access = "Full Access"
                End Select

                'BasedOn
                Dim BasedOn As String = String.Empty
                Select Case u.Permission
                    Case Act.Framework.Database.FieldSecurityPermissionEnum.DefaultPermission
                        BasedOn = "Default Permission"
                    Case Act.Framework.Database.FieldSecurityPermissionEnum.TeamPermission
                        BasedOn = "Team Permission"
                    Case Act.Framework.Database.FieldSecurityPermissionEnum.UserPermission
                        BasedOn = "User Permission"
                        ' Any row with a user override enables Reset, but this method never
                        ' disables it. The button state after a reload therefore also depends on
                        ' earlier calls.
                        Me.uibtnResetUser.Enabled = True
                End Select

                'Add Row
                dt.Rows.Add(New Object() {u.Name, Access, BasedOn})
            Next

            ' GridEX1_SelectionChanged reads the UserName column of this table.
            GridEX1.SetDataBinding(dt, "")
            GridEX1.Refresh()

        Catch ex As Exception
            LogError.Write(ex, "GridLoadUsers")

        End Try

    End Sub

    ''' <summary>
    ''' Mirrors GridLoadUsers for teams, with the first column named TeamName.
    ''' </summary>
    Private Sub GridLoadTeams()

        Try
            'Datatable
            Dim dt As New DataTable
            Dim Col As DataColumn

            'Columns
            Col = New DataColumn
            Col.ColumnName = "TeamName"
            dt.Columns.Add(Col)

            Col = New DataColumn
            Col.ColumnName = "Access"
            dt.Columns.Add(Col)

            Col = New DataColumn
            Col.ColumnName = "BasedOn"
            dt.Columns.Add(Col)

            Dim Teams() As Act.Framework.Database.FieldSecurityAccessListItem = gHostFramework.Fields.SecurityGetTeams(Me.FieldDescriptor)
            For Each t In Teams

                'Access
                Dim Access As String = String.Empty
                ' Unknown access values leave the cell empty here as well.
                Select Case t.Access
                    Case Act.Framework.Database.FieldSecurityAccessEnum.NoAccess
                        Access = "No Access"
                    Case Act.Framework.Database.FieldSecurityAccessEnum.ReadOnly
                        Access = "Read Only"
                    Case Act.Framework.Database.FieldSecurityAccessEnum.FullAccess
                        Access = "Full Access"
                End Select

                'BasedOn
                Dim BasedOn As String = String.Empty
                Select Case t.Permission
                    Case Act.Framework.Database.FieldSecurityPermissionEnum.DefaultPermission
                        BasedOn = "Default Permission"
                    Case Act.Framework.Database.FieldSecurityPermissionEnum.TeamPermission
                        BasedOn = "Team Permission"
                        ' A team override enables the team Reset button, and nothing in this
                        ' method disables it.
                        Me.btnResetTeam.Enabled = True
                    Case Act.Framework.Database.FieldSecurityPermissionEnum.UserPermission
                        BasedOn = "User Permission"
                End Select

                'Add Row
                dt.Rows.Add(New Object() {t.Name, Access, BasedOn})
            Next

            ' GridEX2_SelectionChanged reads the TeamName column of this table.
            GridEX2.SetDataBinding(dt, "")
            GridEX2.Refresh()

        Catch ex As Exception
            LogError.Write(ex, "GridLoadTeams")

        End Try

    End Sub

#End Region

End Class
