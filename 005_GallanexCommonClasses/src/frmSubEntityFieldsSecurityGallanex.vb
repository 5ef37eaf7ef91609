' Edits the field-level security of a single field descriptor. A combo box shows the field's
' default access, and two grids list each user's and each team's effective access. The constructor
' suspends descriptor notifications and locks the database for user changes. The Closing handler
' resumes notifications and unlocks, so all writes made through this form happen while the lock is
' held. Selecting a grid row caches the matching access-list item, which the edit buttons and
' double-clicks hand to a child security dialog. The reset buttons clear user or team entries and
' refresh the schema before the grids are rebuilt.
#Region " Imports "

Imports Act.Framework
Imports Act.Framework.Database

Imports Gallanex.Common.Utilities
Imports Gallanex.Preferences

#End Region

#Region " frmSubEntityFieldsSecurityGallanex "

Public Class frmSubEntityFieldsSecurityGallanex
	Inherits CustomControls.FormGallanex

#Region " Class member declarations "

	''' <summary>
	''' Host framework used for locking, schema refresh and the per-user and per-team security
	''' lists; set once in the constructor.
	''' </summary>
	Private gHostFramework As ActFramework
	Private Preferences As Preferences_Impact

       ''' <summary>
       ''' Field whose security is shown and changed; every security read and write in this form
       ''' targets it.
       ''' </summary>
       Private FieldDescriptor As FieldDescriptor
       Private FieldDescriptorManager As FieldDescriptorManager
       Private gUser As Act.Framework.Users.User
       ''' <summary>
       ''' Item for the row last matched in the users grid. It stays Nothing until a selection
       ''' matches and keeps its old value when the selection is cleared, so the edit actions use
       ''' whatever was cached last.
       ''' </summary>
       Private gUserFieldSecurityItem As FieldSecurityAccessListItem
       ''' <summary>
       ''' Team counterpart of the cached user item, filled from the teams grid selection.
       ''' </summary>
       Private gTeamFieldSecurityItem As FieldSecurityAccessListItem

#End Region

#Region " New "

       ''' <summary>
       ''' References are stored before LockDatabase runs, because locking uses the host framework.
       ''' The lock is taken before the combo box is filled.
       ''' </summary>
       Public Sub New(ByVal HostFramework As ActFramework, ByVal FieldDescriptorManager As FieldDescriptorManager, ByVal FieldDescriptor As FieldDescriptor)
           MyBase.New()
           'This call is required by the Windows Form Designer.
           Me.InitializeComponent()

           'Add any initialization after the InitializeComponent() call.
           Me.gHostFramework = HostFramework
           Me.FieldDescriptorManager = FieldDescriptorManager
           Me.FieldDescriptor = FieldDescriptor

           Me.txtFieldName.Text = FieldDescriptor.Name

           Me.LockDatabase()

           Try
               Me.cboAccess.Items.Add("No Access")
               Me.cboAccess.Items.Add("Read Only")
               Me.cboAccess.Items.Add("Full Access")
               ' Maps the stored default to a combo entry, and any value outside the three known
               ' members shows as Full Access. For example, a stored ReadOnly selects "Read Only".
               Select Case FieldDescriptorManager.SecurityGetDefaultAccess(FieldDescriptor)
                   Case FieldSecurityAccessEnum.NoAccess
                       Me.cboAccess.SelectedItem = "No Access"
                   Case FieldSecurityAccessEnum.ReadOnly
                       Me.cboAccess.SelectedItem = "Read Only"
                   Case FieldSecurityAccessEnum.FullAccess
                       Me.cboAccess.SelectedItem = "Full Access"
                   Case Else
                       Me.cboAccess.SelectedItem = "Full Access"
               End Select
               ' The change handler is attached only after the initial selection is set, so
               ' showing the stored value neither prompts the user nor writes anything back.
               AddHandler Me.cboAccess.SelectedIndexChanged, AddressOf cboAccess_SelectedIndexChanged
           Catch ex As Exception
               LogError.Write(ex, "LoadLists")
           End Try
       End Sub

#End Region

       ''' <summary>
       ''' Both grids are filled when the form loads, after the constructor has taken the lock. A
       ''' failure is logged and the form still opens.
       ''' </summary>
       Private Sub frmSubEntityFieldsSecurityGallanex_Load(sender As Object, e As EventArgs) Handles Me.Load
           Try

               Me.GridLoadUsers()
               Me.GridLoadTeams()

           Catch ex As Exception
               LogError.Write(ex, "frmSubEntityFieldsSecurityGallanex_Load")
           End Try
       End Sub

#Region " Private form events "

       ''' <summary>
       ''' This runs on every close, including Finish and the Cancel button, so the constructor's
       ''' lock is released, and the notices it suspended resumed, however the dialog ends.
       ''' </summary>
       Private Sub FormClosing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
		Act.Framework.Database.DescriptorBaseManager.ResumeNotification()
		Me.UnlockDatabase()
	End Sub

	''' <summary>
	''' Finish only sets the OK result and closes. Settings were already written by the combo box
	''' and the child dialogs, and the Closing handler does the unlocking.
	''' </summary>
	Private Sub uiBtnFinish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnFinish.Click
		Try

			Me.DialogResult = System.Windows.Forms.DialogResult.OK
			Me.Close()

		Catch ex As Exception
			LogError.Write(ex, "uiBtnFinish_Click")
		End Try
	End Sub

       ''' <summary>
       ''' Unlocks and refreshes the schema. It does not undo settings already written by the combo
       ''' box, the reset buttons or the child dialogs.
       ''' </summary>
       Private Sub uiBtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnCancel.Click
           Try
               Me.UnlockDatabase()

           Catch ex As Exception
               LogError.Write(ex, "uiBtnCancel_Click")
           End Try
       End Sub

       ''' <summary>
       ''' Notifications are suspended before the lock is taken, and the Closing handler resumes
       ''' them. A failure in either call is only logged, so the form still opens even if no lock
       ''' was obtained.
       ''' </summary>
       Private Sub LockDatabase()
           Try
               Act.Framework.Database.DescriptorBaseManager.SuspendNotification()

               Me.gHostFramework.Database.LockDatabase(Act.Framework.DatabaseLockReason.UserChanges)
           Catch ex As Exception
               LogError.Write(ex, "LockDatabase")
           End Try
       End Sub
       ''' <summary>
       ''' Unlocks first, then refreshes the field schema so the host picks up security changes made
       ''' while locked. Errors are logged and not rethrown.
       ''' </summary>
       Private Sub UnlockDatabase()
           Try
               Me.gHostFramework.Database.UnlockDatabase()
               Me.gHostFramework.Fields.RefreshSchema()
           Catch ex As Exception
               LogError.Write(ex, "UnlockDatabase")
           End Try
       End Sub

#End Region

	''' <summary>
	''' The handler detaches itself first, so resetting SelectedItem in the No branch does not
	''' re-enter it and ask again. The Finally block reattaches it on every path, including
	''' exceptions.
	''' </summary>
	Private Sub cboAccess_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
		Try
			RemoveHandler cboAccess.SelectedIndexChanged, AddressOf cboAccess_SelectedIndexChanged
			' The question defaults to No (Button2), so pressing Enter keeps the stored default.
			If MessageBox.Show("Do you want to change the default permission for all users?", "Security", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
				Select Case Me.cboAccess.SelectedItem
					Case "No Access"
						Me.FieldDescriptorManager.SecuritySetDefaultAccess(Me.FieldDescriptor, FieldSecurityAccessEnum.NoAccess)
					Case "Read Only"
						Me.FieldDescriptorManager.SecuritySetDefaultAccess(Me.FieldDescriptor, FieldSecurityAccessEnum.ReadOnly)
					Case "Full Access"
						Me.FieldDescriptorManager.SecuritySetDefaultAccess(Me.FieldDescriptor, FieldSecurityAccessEnum.FullAccess)
					Case Else
						MessageBox.Show("Unknown FieldSecurityAccessEnum. Could not update at this time.", "Security", MessageBoxButtons.OK, MessageBoxIcon.Error)
				End Select
                   ' After a confirmed change, Cancel and Back are disabled, so the dialog is left
                   ' through Finish or by closing the window.
                   Me.uiBtnCancel.Enabled = False
                   Me.uiBtnBack.Enabled = False
                   ' Both grids are rebuilt because users and teams whose access is based on the
                   ' default permission now show the new value.
                   Me.GridLoadUsers()


                   Me.GridLoadTeams()

               Else
                   ' On No, the combo box is set back to the stored default with the same mapping
                   ' the constructor uses.
                   Select Case Me.FieldDescriptorManager.SecurityGetDefaultAccess(Me.FieldDescriptor)
                       Case FieldSecurityAccessEnum.NoAccess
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
               AddHandler cboAccess.SelectedIndexChanged, AddressOf cboAccess_SelectedIndexChanged
           End Try
       End Sub
       Private Sub uiBtnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnBack.Click
           Try
               Me.UnlockDatabase()
           Catch ex As Exception
               LogError.Write(ex, "uiBtnBack_Click")
           End Try
       End Sub

       ''' <summary>
       ''' Finds the full access-list item by comparing the selected row's UserName with the names
       ''' from SecurityGetUsers. The first match wins, and if none matches the previously cached
       ''' item stays.
       ''' </summary>
       Private Sub GridEX1_SelectionChanged(sender As Object, e As EventArgs) Handles GridEX1.SelectionChanged
           If Me.GridEX1.SelectedItems.Count > 0 Then
               Me.uiBtnEditUser.Enabled = True
               ' The list is fetched again on every selection change rather than reused from the
               ' last grid load.
               Dim listOfUsers() As FieldSecurityAccessListItem = Me.gHostFramework.Fields.SecurityGetUsers(Me.FieldDescriptor)
               For Each User As FieldSecurityAccessListItem In listOfUsers
                   If Me.GridEX1.GetRow.DataRow().Item("UserName") = User.Name Then
                       gUserFieldSecurityItem = User
                       Exit For
                   End If
               Next
           Else
               Me.uiBtnEditUser.Enabled = False
		End If
       End Sub


       ''' <summary>
       ''' Opens the same editor as the Edit button with the cached user item. Only a reported
       ''' change enables Reset, and the users grid is reloaded either way.
       ''' </summary>
       Private Sub GridEX1_DoubleClick(sender As Object, e As EventArgs) Handles GridEX1.DoubleClick
           Try
               Dim orf As New frmEntityDefineUserSecurity("Users", Me.gHostFramework, Me.gUserFieldSecurityItem, Me.FieldDescriptor, Me.FieldDescriptorManager)
               orf.ShowDialog()
               If orf.Changed = True Then
                   Me.uibtnResetUser.Enabled = True
               End If
               GridLoadUsers()

           Catch ex As Exception
               LogError.Write(ex, "GridEX1_DoubleClick")
           End Try
       End Sub

       Private Sub uiBtnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnEditUser.Click
           Try
               Dim orf As New frmEntityDefineUserSecurity("Users", Me.gHostFramework, Me.gUserFieldSecurityItem, Me.FieldDescriptor, Me.FieldDescriptorManager)
               orf.ShowDialog()
               If orf.Changed = True Then
                   Me.uibtnResetUser.Enabled = True
               End If
               GridLoadUsers()

           Catch ex As Exception
               LogError.Write(ex, "uiBtnEdit_Click")
           End Try
       End Sub

       ''' <summary>
       ''' Passes the whole current user list to SecurityResetUsers, then refreshes the schema with
       ''' False before reloading. Reset is disabled after the reload, so it ends disabled even if
       ''' the reload saw a User Permission row.
       ''' </summary>
       Private Sub uibtnResetUser_Click(sender As Object, e As EventArgs) Handles uibtnResetUser.Click
           Try
               Me.gHostFramework.Fields.SecurityResetUsers(Me.FieldDescriptor, Me.gHostFramework.Fields.SecurityGetUsers(Me.FieldDescriptor))
               Me.gHostFramework.Fields.RefreshSchema(False)
               GridLoadUsers()
               Me.uibtnResetUser.Enabled = False
           Catch ex As Exception
               LogError.Write(ex, "uibtnResetUser_Click")
           End Try
       End Sub

       ''' <summary>
       ''' Team counterpart of the users selection handler, matching on TeamName. Here, lookup
       ''' errors are caught and logged.
       ''' </summary>
       Private Sub GridEX2_SelectionChanged(sender As Object, e As EventArgs) Handles GridEX2.SelectionChanged
           Try

               If Me.GridEX2.SelectedItems.Count > 0 Then
                   Me.btnEditTeam.Enabled = True
                   Dim listOfTeams() As FieldSecurityAccessListItem = Me.gHostFramework.Fields.SecurityGetTeams(Me.FieldDescriptor)
                   For Each Team As FieldSecurityAccessListItem In listOfTeams
                       If Me.GridEX2.GetRow.DataRow().Item("TeamName") = Team.Name Then
                           gTeamFieldSecurityItem = Team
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


       ''' <summary>
       ''' Both grids reload after a team edit, because a user's effective access can be based on
       ''' team permission.
       ''' </summary>
       Private Sub GridEX2_DoubleClick(sender As Object, e As EventArgs) Handles GridEX2.DoubleClick
           Try

               Dim orf As New frmEntityDefineUserSecurity("Teams", Me.gHostFramework, Me.gTeamFieldSecurityItem, Me.FieldDescriptor, Me.FieldDescriptorManager)
               orf.ShowDialog()
               If orf.Changed = True Then
                   Me.btnResetTeam.Enabled = True
               End If
               GridLoadUsers()
               GridLoadTeams()

           Catch ex As Exception
               LogError.Write(ex, "GridEX2_DoubleClick")
           End Try
       End Sub

       ''' <summary>
       ''' Same flow as the team double-click: open the editor with the cached team item, enable
       ''' team Reset only on a reported change, then reload both grids.
       ''' </summary>
       Private Sub btnEditTeam_Click(sender As Object, e As EventArgs) Handles btnEditTeam.Click

           Try

               Dim orf As New frmEntityDefineUserSecurity("Teams", Me.gHostFramework, Me.gTeamFieldSecurityItem, Me.FieldDescriptor, Me.FieldDescriptorManager)
               orf.ShowDialog()
               If orf.Changed = True Then
                   Me.btnResetTeam.Enabled = True
               End If
               GridLoadUsers()
               GridLoadTeams()
           Catch ex As Exception
               LogError.Write(ex, "btnEditTeam_Click")
           End Try
       End Sub

       ''' <summary>
       ''' Resets every team returned by SecurityGetTeams and refreshes the schema. Teams and then
       ''' users are reloaded, since users whose access was based on team permission can change.
       ''' Reset is disabled last.
       ''' </summary>
       Private Sub btnResetTeam_Click(sender As Object, e As EventArgs) Handles btnResetTeam.Click
           Try
               Me.gHostFramework.Fields.SecurityResetTeams(Me.FieldDescriptor, Me.gHostFramework.Fields.SecurityGetTeams(Me.FieldDescriptor))
               Me.gHostFramework.Fields.RefreshSchema(False)
               GridLoadTeams()
               GridLoadUsers()
               btnResetTeam.Enabled = False
           Catch ex As Exception
               LogError.Write(ex, "btnResetTeam_Click")
           End Try
       End Sub

#Region " Grid load "

       ''' <summary>
       ''' Builds a fresh three-column table on each call and rebinds it, so no rows carry over
       ''' between loads. An access or permission value outside the known members leaves that cell
       ''' empty.
       ''' </summary>
       Private Sub GridLoadUsers()
           Try
               Dim DT As New DataTable
               Dim C As New DataColumn
               C.ColumnName = "UserName"
               DT.Columns.Add(C)

               C = New DataColumn
               C.ColumnName = "Access"
               DT.Columns.Add(C)

               C = New DataColumn
               C.ColumnName = "BasedOn"
               DT.Columns.Add(C)

               'Get users
               Dim listOfUsersBeingDenied() As FieldSecurityAccessListItem = Me.gHostFramework.Fields.SecurityGetUsers(Me.FieldDescriptor)
               For Each User As FieldSecurityAccessListItem In listOfUsersBeingDenied
                   Dim strUserAccess As String = String.Empty
                   Select Case User.Access
                       Case FieldSecurityAccessEnum.NoAccess
                           strUserAccess = "No Access"
                       Case FieldSecurityAccessEnum.ReadOnly
                           strUserAccess = "Read Only"
                       Case FieldSecurityAccessEnum.FullAccess
                           strUserAccess = "Full Access"
                   End Select

                   Dim strBasedOn As String = String.Empty
                   Select Case User.Permission
                       Case FieldSecurityPermissionEnum.[Default]
                           strBasedOn = "Default Permission"
                       Case FieldSecurityPermissionEnum.Team
                           strBasedOn = "Team Permission"
                       Case FieldSecurityPermissionEnum.User
                           strBasedOn = "User Permission"
                           ' Any row based on User Permission enables the user Reset button; this
                           ' method never disables it.
                           Me.uibtnResetUser.Enabled = True
                   End Select

                   DT.Rows.Add(New Object() {User.Name, strUserAccess, strBasedOn})

               Next
               ' An empty data member binds the table itself rather than a child relation.
               Me.GridEX1.SetDataBinding(DT, "")
               Me.GridEX1.Refresh()

           Catch ex As Exception
               LogError.Write(ex, "GridLoadUsers")
           End Try
       End Sub

       ''' <summary>
       ''' Team version of the users load; here rows based on Team Permission enable the team Reset
       ''' button, and nothing in it disables that button.
       ''' </summary>
       Private Sub GridLoadTeams()
           Try
               Dim DT As New DataTable
               Dim C As New DataColumn
               C.ColumnName = "TeamName"
               DT.Columns.Add(C)

               C = New DataColumn
               C.ColumnName = "Access"
               DT.Columns.Add(C)

               C = New DataColumn
               C.ColumnName = "BasedOn"
               DT.Columns.Add(C)

               'Get teams
               Dim listOfTeamsBeingDenied() As FieldSecurityAccessListItem = Me.gHostFramework.Fields.SecurityGetTeams(Me.FieldDescriptor)
               For Each Team As FieldSecurityAccessListItem In listOfTeamsBeingDenied


                   Dim strUserAccess As String = String.Empty
                   Select Case Team.Access
                       Case FieldSecurityAccessEnum.NoAccess
                           strUserAccess = "No Access"
                       Case FieldSecurityAccessEnum.ReadOnly
                           strUserAccess = "Read Only"
                       Case FieldSecurityAccessEnum.FullAccess
                           strUserAccess = "Full Access"
                   End Select

                   Dim strBasedOn As String = String.Empty
                   Select Case Team.Permission
                       Case FieldSecurityPermissionEnum.[Default]
                           strBasedOn = "Default Permission"
                       Case FieldSecurityPermissionEnum.Team
                           strBasedOn = "Team Permission"
                           Me.btnResetTeam.Enabled = True
                       Case FieldSecurityPermissionEnum.User
                           strBasedOn = "User Permission"
                   End Select


                   DT.Rows.Add(New Object() {Team.Name, strUserAccess, strBasedOn})

               Next
               Me.GridEX2.SetDataBinding(DT, "")
               Me.GridEX2.Refresh()
           Catch ex As Exception
               LogError.Write(ex, "GridLoadTeams")
           End Try
       End Sub

#End Region

   End Class

#End Region
