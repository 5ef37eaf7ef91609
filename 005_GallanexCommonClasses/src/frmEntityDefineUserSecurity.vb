' A dialog for viewing and changing the access level of one field, either per user or per team. On
' load, GridLoadUserTeam fetches the field's access list items from the host framework. It binds
' them to the grid as rows holding the access text twice, once as Access and once as OrgAccess,
' plus the item itself. Selecting a row shows its Access in the combo box, and picking a combo
' value writes it back into that row. ApplySecurityChanges then updates the items whose text
' differs and sends the whole array back to the framework.
Imports Gallanex.Common.UI
Imports Gallanex.Common.Utilities
Imports Act.Framework
Imports System.Data

Public Class frmEntityDefineUserSecurity
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    ''' <summary>
    ''' Upper-cased in the constructor; the exact value "USERS" selects user mode, and any other
    ''' value selects team mode.
    ''' </summary>
    Private gStrType As String
    Private gBlnChanged As Boolean = False
    Private gHostFramework As ActFramework
    Private gFieldDescriptor As Database.FieldDescriptor
    Private gFieldDescriptorManager As Act.Framework.Database.FieldDescriptorManager
    ''' <summary>
    ''' Only one of these two items is assigned, chosen by the mode passed to the constructor.
    ''' </summary>
    Private gUserFieldSecurityItem As Database.FieldSecurityAccessListItem
    Private gTeamFieldSecurityItem As Database.FieldSecurityAccessListItem

#Region " Controls "

    ''' <summary>
    ''' True once any row with a different access level was saved.
    ''' </summary>
    ReadOnly Property Changed()
        Get
            Return gBlnChanged
        End Get
    End Property

#End Region

#Region " Initialisation "

    ''' <summary>
    ''' strType is upper-cased before comparison, so "users" also selects user mode; a Nothing
    ''' strType throws at ToUpper.
    ''' </summary>
    Public Sub New(ByVal strType As String, _
                   ByVal HostFramework As ActFramework, _
                   ByVal user As Database.FieldSecurityAccessListItem, _
                   ByVal fieldDescriptor As Database.FieldDescriptor, _
                   ByVal fieldDescriptorManager As Act.Framework.Database.FieldDescriptorManager)

        Call Me.InitializeComponent()

        gStrType = strType.ToUpper
        gHostFramework = HostFramework

        If gStrType = "USERS" Then
            gUserFieldSecurityItem = user
        Else
            gTeamFieldSecurityItem = user
        End If
        gFieldDescriptor = fieldDescriptor
        gFieldDescriptorManager = fieldDescriptorManager

    End Sub


    Private Sub frmEntityDefineUserSecurity_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Detaching here stops the combo from writing into grid rows while the form closes.
            RemoveHandler ComboBox1.SelectedValueChanged, AddressOf ComboBox1_SelectedValueChanged
        Catch ex As Exception
            LogError.Write(ex, "frmEntityDefineUserSecurity_FormClosing")
        End Try
    End Sub

#End Region

#Region " Form Events "

    Private Sub frmEntityDefineUserSecurity_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        GridLoadUserTeam()

    End Sub

#End Region

#Region " Grid Builders "

    Private Sub GridLoadUserTeam()
        Try
            ' Detached so that setting SelectedIndex and SelectedItem below does not run
            ' ComboBox1_SelectedValueChanged and overwrite the current row's Access; it is
            ' reattached at the end.
            RemoveHandler Me.ComboBox1.SelectedValueChanged, AddressOf ComboBox1_SelectedValueChanged

            ' Access is the editable display text, OrgAccess keeps the text loaded from the
            ' framework for change detection, and ALI holds the list item that the save step
            ' updates and sends back.
            Dim dt As DataTable = New DataTable
            Dim col As DataColumn

            col = New DataColumn
            col.ColumnName = "UserName"
            dt.Columns.Add(col)

            col = New DataColumn
            col.ColumnName = "TeamName"
            dt.Columns.Add(col)

            col = New DataColumn
            col.ColumnName = "Access"
            dt.Columns.Add(col)

            col = New DataColumn
            col.ColumnName = "OrgAccess"
            dt.Columns.Add(col)

            col = New DataColumn
            col.ColumnName = "ALI"
            ' Typed as the list item class so ApplySecurityChanges can DirectCast the cell back to
            ' an item.
            col.DataType = GetType(Act.Framework.Database.FieldSecurityAccessListItem)
            dt.Columns.Add(col)


            If gStrType = "USERS" Then
                Me.Text = "Edit Users"
                Me.Label2.Text = "Select one ore more users and choose the disired access level for:" & _
                                      gFieldDescriptor.EntityName & " Field: " & gFieldDescriptor.Name
                Me.GridEX1.RootTable.Columns("UserName").Visible = True
                Me.GridEX1.RootTable.Columns("TeamName").Visible = False
                Dim users() As Act.Framework.Database.FieldSecurityAccessListItem = gHostFramework.Fields.SecurityGetUsers(gFieldDescriptor)

                For Each user As Act.Framework.Database.FieldSecurityAccessListItem In users
                    Dim Access As String = String.Empty


                    ' These display strings must match the combo items and the Select Case in
                    ' ApplySecurityChanges; an unmapped enum value leaves Access empty. For
                    ' example, ReadOnly gives "Read Only" in both Access and OrgAccess, so the row
                    ' starts unchanged.
                    Select Case user.Access
                        Case Database.FieldSecurityAccessEnum.NoAccess
                            Access = "No Access"
                        Case Database.FieldSecurityAccessEnum.ReadOnly
                            Access = "Read Only"
                        Case Database.FieldSecurityAccessEnum.FullAccess
                            Access = "Full Access"
                    End Select

                    ' The TeamName cell is left blank in user mode; the item itself goes into ALI.
                    dt.Rows.Add(user.Name, "", Access, Access, user)
                Next

                ' Binding a freshly built table replaces the previous one, so after Apply each
                ' OrgAccess reflects the values just saved.
                Me.GridEX1.SetDataBinding(dt, "")

            Else
                Me.Text = "Edit Teams"
                Me.Label2.Text = "Select one ore more users and choose the disired access level for:" & _
                                      gFieldDescriptor.EntityName & " Field: " & gFieldDescriptor.Name
                Me.GridEX1.RootTable.Columns("TeamName").Visible = True
                Me.GridEX1.RootTable.Columns("UserName").Visible = False
                Dim teams() As Act.Framework.Database.FieldSecurityAccessListItem = gHostFramework.Fields.SecurityGetTeams(gFieldDescriptor)

                For Each team As Act.Framework.Database.FieldSecurityAccessListItem In teams
                    Dim Access As String = String.Empty

                    Select Case team.Access
                        Case Database.FieldSecurityAccessEnum.NoAccess
                            Access = "No Access"
                        Case Database.FieldSecurityAccessEnum.ReadOnly
                            Access = "Read Only"
                        Case Database.FieldSecurityAccessEnum.FullAccess
                            Access = "Full Access"
                    End Select

                    ' Team mode mirrors user mode with the name placed in TeamName instead.
                    dt.Rows.Add("", team.Name, Access, Access, team)
                Next

                Me.GridEX1.SetDataBinding(dt, "")

            End If


            ' Index 0 is the fallback when the grid has no rows; otherwise the current row's
            ' Access replaces it.
            Me.ComboBox1.SelectedIndex = 0
            If Me.GridEX1.GetRow IsNot Nothing Then
                Me.ComboBox1.SelectedItem = Me.GridEX1.GetRow.DataRow.item("Access")
            End If
            ' Reattached only after the combo has been synced to the grid, so from here on each
            ' user pick edits the current row.
            AddHandler Me.ComboBox1.SelectedValueChanged, AddressOf ComboBox1_SelectedValueChanged

        Catch ex As Exception
            LogError.Write(ex, "GridLoadUserTeam")
        End Try
    End Sub

#End Region

#Region " Button Events "

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try

            ApplySecurityChanges()
            ' ApplySecurityChanges reports and rethrows save errors, so the form stays open when saving fails.
            Me.Close()


        Catch ex As Exception
            LogError.Write(ex, "btnOK_Click")
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            Me.Close()

        Catch ex As Exception
            LogError.Write(ex, "btnCancel_Click")
        End Try
    End Sub

    Private Sub btnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApply.Click
        Try

            ApplySecurityChanges()
            ' Reloading resets OrgAccess to the saved values, so later edits compare against the
            ' new baseline; if the save rethrows, the reload is skipped and the grid keeps the
            ' user's edits.
            GridLoadUserTeam()


        Catch ex As Exception
            LogError.Write(ex, "btnApply_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Walks every row, updates only the items whose Access text differs from OrgAccess, and sends
    ''' all items, changed or not, in grid row order. For example, with three rows where only the
    ''' second went from "Read Only" to "Full Access", the array holds three items and only the
    ''' second gets FullAccess and Sys.
    ''' </summary>
    Private Sub ApplySecurityChanges()
        Try
            Dim dt As New DataTable
            ' Works on the table bound by GridLoadUserTeam, whose ALI cells hold the items fetched
            ' from the framework.
            dt = Me.GridEX1.DataSource

            ' Sized to the row count, so an empty grid produces a zero-length array that is still
            ' passed to the setter.
            Dim ALI(dt.Rows.Count - 1) As Act.Framework.Database.FieldSecurityAccessListItem

            Dim intIndex As Integer = 0
            Dim bEdited As Boolean = False
            For Each row As DataRow In dt.Rows()
                ' has the permission changed
                If Not row.Item("Access") = row.Item("OrgAccess") Then
                    ' Text outside the three known strings leaves the item's Access untouched, but
                    ' the row still counts as edited and gets the Sys permission.
                    Select Case row.Item("Access")
                        Case "No Access"
                            DirectCast(row.Item("ALI"), Act.Framework.Database.FieldSecurityAccessListItem).Access = Act.Framework.Database.FieldSecurityAccessEnum.NoAccess
                        Case "Read Only"
                            DirectCast(row.Item("ALI"), Act.Framework.Database.FieldSecurityAccessListItem).Access = Act.Framework.Database.FieldSecurityAccessEnum.ReadOnly
                        Case "Full Access"
                            DirectCast(row.Item("ALI"), Act.Framework.Database.FieldSecurityAccessListItem).Access = Act.Framework.Database.FieldSecurityAccessEnum.FullAccess
                    End Select

                    ' Each changed row is stamped with the Sys permission together with its new
                    ' access level.
                    DirectCast(row.Item("ALI"), Act.Framework.Database.FieldSecurityAccessListItem).Permission = Act.Framework.Database.FieldSecurityPermissionEnum.Sys

                    bEdited = True
                End If

                ALI(intIndex) = DirectCast(row.Item("ALI"), Act.Framework.Database.FieldSecurityAccessListItem)
                intIndex += 1
            Next

            ' The mode chosen in the constructor decides whether the array goes to the user setter
            ' or the team setter.
            If gStrType = "USERS" Then
                gHostFramework.Fields.SecuritySetUsers(gFieldDescriptor, ALI)
            Else
                gHostFramework.Fields.SecuritySetTeams(gFieldDescriptor, ALI)
            End If
            ' Set only after the save call, and never reset, so Changed stays true once any
            ' differing row was saved.
            If bEdited Then gBlnChanged = True

            ' Stays disabled until a combo pick makes a row differ from its OrgAccess again.
            Me.btnApply.Enabled = False

        Catch ex As Exception
            LogError.Write(ex, "ApplySecurityChanges")
            System.Windows.Forms.MessageBox.Show("The access changes could not be saved: " & ex.Message, Me.Text)
            ' Rethrowing lets btnOK_Click and btnApply_Click skip their next step after a failed
            ' save.
            Throw
        End Try
    End Sub

#End Region

#Region " Grid Events "

    ''' <summary>
    ''' Fetches the list again and looks for an item whose name matches the current row's name
    ''' column. When it finds one, it shows the row's Access, not the fetched item's, in the combo.
    ''' If no name matches, the combo is left as it was. Setting SelectedItem here also runs the
    ''' combo handler, which writes the same text back into the row.
    ''' </summary>
    Private Sub GridEX1_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX1.SelectionChanged
        Try
            If Me.GridEX1.SelectedItems.Count > 0 Then
                Dim Users() As Act.Framework.Database.FieldSecurityAccessListItem
                If gStrType = "USERS" Then
                    Users = gHostFramework.Fields.SecurityGetUsers(gFieldDescriptor)
                Else
                    Users = gHostFramework.Fields.SecurityGetTeams(gFieldDescriptor)
                End If

                For Each user As Act.Framework.Database.FieldSecurityAccessListItem In Users
                    If gStrType = "USERS" Then
                        If Me.GridEX1.GetRow.DataRow.item("UserName") = user.Name Then
                            Me.ComboBox1.SelectedItem = Me.GridEX1.GetRow.DataRow.item("Access")
                            Exit For
                        End If
                    Else
                        If Me.GridEX1.GetRow.DataRow.item("TeamName") = user.Name Then
                            Me.ComboBox1.SelectedItem = Me.GridEX1.GetRow.DataRow.item("Access")
                            Exit For
                        End If
                    End If
                Next

            End If

        Catch ex As Exception
            LogError.Write(ex, "GridEX1_SelectionChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Attached only by GridLoadUserTeam. It copies the combo's item into the current row's Access
    ''' and enables Apply when that text now differs from OrgAccess.
    ''' </summary>
    Private Sub ComboBox1_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If gStrType = "USERS" Then
                Me.GridEX1.GetRow.DataRow.item("Access") = Me.ComboBox1.SelectedItem
                Me.GridEX1.Refresh()
            Else
                Me.GridEX1.GetRow.DataRow.item("Access") = Me.ComboBox1.SelectedItem
                Me.GridEX1.Refresh()
            End If

            ' For example, a row loaded as "No Access" and switched to "Read Only" differs from
            ' its OrgAccess, so Apply becomes enabled.
            If Not Me.GridEX1.GetRow.DataRow.item("Access") = Me.GridEX1.GetRow.DataRow.item("OrgAccess") Then
                Me.btnApply.Enabled = True
            End If


        Catch ex As Exception
            LogError.Write(ex, "ComboBox1_SelectedValueChanged")
        End Try
    End Sub

#End Region

End Class
