' Lets the user change one field's security access level for each user or for each team. The
' constructor fixes the mode and the field. Load builds a DataTable where every row keeps the text
' loaded from the framework, a copy of it that the user edits, and the framework's access-list
' object. The combo box writes the chosen level into the current row. Apply or OK then updates the
' objects of rows whose text changed and passes every row's object back to the framework. The
' Changed property reports whether such a save included edited rows.
Option Explicit On

Imports Act.Framework
Imports Act.Framework.Database
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes.CustomControls

Public Class frmEntityDefineUserSecurity
    Inherits FormGallanex

    ''' <summary>
    ''' Upper-cased in the constructor, so "users" or "Users" also select user mode; any other
    ''' value, not just "TEAMS", selects team mode.
    ''' </summary>
    Dim gStrType As String
    ''' <summary>
    ''' Set to True only by ApplySecurityChanges after it saves at least one edited row, and never
    ''' reset, so it stays True after later applies with no edits.
    ''' </summary>
    Dim gBlnChanged As Boolean = False
    Dim gHostFramework As ActFramework
    Dim gFieldDescriptor As FieldDescriptor
    Dim gFieldDescriptorManager As FieldDescriptorManager
    Dim gUserFieldSecurityItem As FieldSecurityAccessListItem
    Dim gTeamFieldSecurityItem As FieldSecurityAccessListItem

    ''' <summary>
    ''' Declared without a type, so it returns the Boolean flag as Object.
    ''' </summary>
    Public ReadOnly Property Changed()
        Get
            Return gBlnChanged
        End Get
    End Property

    'Declara la clase a partir del contructor
    Public Sub New(ByVal strType As String, _
                   ByVal HostFramework As ActFramework, _
                   ByVal user As FieldSecurityAccessListItem, _
                   ByVal fieldDescriptor As FieldDescriptor, _
                   ByVal fieldDescriptorManager As FieldDescriptorManager)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()
        gStrType = strType.ToUpper
        gHostFramework = HostFramework
        ' Only one of the two list-item fields is filled, depending on the mode chosen by the
        ' string.
        If gStrType = "USERS" Then
            gUserFieldSecurityItem = user
        Else
            gTeamFieldSecurityItem = user
        End If

        gFieldDescriptor = fieldDescriptor
        gFieldDescriptorManager = fieldDescriptorManager

    End Sub

    ''' <summary>
    ''' Detaching the combo handler keeps selection changes during teardown from writing into grid
    ''' rows.
    ''' </summary>
    Private Sub frmEntityDefineUserSecurity_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            RemoveHandler ComboBox1.SelectedValueChanged, AddressOf ComboBox1_SelectedValueChanged
        Catch ex As Exception
            LogError.Write(ex, "frmEntityDefineUserSecurity_FormClosing")
        End Try
    End Sub
    Private Sub frmEntityDefineUserSecurity_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        GridLoadUserTeam()
    End Sub

    ''' <summary>
    ''' Rebuilds the bound table from the framework each time it runs, so after Apply the OrgAccess
    ''' column holds the values just saved.
    ''' </summary>
    Private Sub GridLoadUserTeam()
        Try
            'Crea la tabla y define las columnas
            Dim gDT As New DataTable
            Dim gDC As New DataColumn
            gDC.ColumnName = "UserName"
            gDT.Columns.Add(gDC)
            gDC = New DataColumn
            gDC.ColumnName = "TeamName"
            gDT.Columns.Add(gDC)
            gDC = New DataColumn
            gDC.ColumnName = "Access"
            gDT.Columns.Add(gDC)
            gDC = New DataColumn
            gDC.ColumnName = "OrgAccess"
            gDT.Columns.Add(gDC)
            gDC = New DataColumn
            ' The ALI column holds the framework's own list item, so ApplySecurityChanges can
            ' change it and send the same object back.
            gDC.ColumnName = "ALI"
            gDC.DataType = GetType(FieldSecurityAccessListItem)
            gDT.Columns.Add(gDC)

            Dim gStrAeccess As String

            If gStrType = "USERS" Then

                Me.Text = "Edit Users"
                Me.Label2.Text = "Select one ore more users and choose the disired access level for:" & _
                    gFieldDescriptor.EntityName & " Field: " & gFieldDescriptor.Name
                'Hace invisible la columna para TEAM
                Me.GridEX1.RootTable.Columns("UserName").Visible = True
                Me.GridEX1.RootTable.Columns("TeamName").Visible = False

                'Recupera los Usuarios asignado
                Dim gAliUsers As FieldSecurityAccessListItem() = gHostFramework.Fields.SecurityGetUsers(gFieldDescriptor)

                Dim gAliUser As FieldSecurityAccessListItem
                For Each gAliUser In gAliUsers

                    ' Reset for each item, so an access value outside the three cases shows as
                    ' empty text, which the Select Case in ApplySecurityChanges also does not map.
                    gStrAeccess = String.Empty
                    Select Case gAliUser.Access
                        Case FieldSecurityAccessEnum.NoAccess
                            gStrAeccess = "No Access"
                        Case FieldSecurityAccessEnum.ReadOnly
                            gStrAeccess = "Read Only"
                        Case FieldSecurityAccessEnum.FullAccess
                            gStrAeccess = "Full Access"
                    End Select

                    ' Access and OrgAccess start equal; a later difference marks a user edit. For
                    ' example, OrgAccess "Read Only" with Access changed to "Full Access" makes
                    ' the row count as edited.
                    gDT.Rows.Add(New Object() {gAliUser.Name, "", gStrAeccess, gStrAeccess, gAliUser})

                Next
                Me.GridEX1.SetDataBinding(gDT, "")

            Else

                Me.Text = "Edit Teams"
                Me.Label2.Text = "Select one ore more users and choose the disired access level for:" & _
                    gFieldDescriptor.EntityName & " Field: " & gFieldDescriptor.Name
                'Hace invisible la columna para USER
                Me.GridEX1.RootTable.Columns("TeamName").Visible = True
                Me.GridEX1.RootTable.Columns("UserName").Visible = False

                'Recupera los Equipos asignados
                Dim gAliTeams As FieldSecurityAccessListItem() = gHostFramework.Fields.SecurityGetTeams(gFieldDescriptor)

                Dim gAliTeam As FieldSecurityAccessListItem
                For Each gAliTeam In gAliTeams

                    gStrAeccess = String.Empty
                    Select Case gAliTeam.Access
                        Case FieldSecurityAccessEnum.NoAccess
                            gStrAeccess = "No Access"
                        Case FieldSecurityAccessEnum.ReadOnly
                            gStrAeccess = "Read Only"
                        Case FieldSecurityAccessEnum.FullAccess
                            gStrAeccess = "Full Access"
                    End Select
                    ' Team rows leave UserName empty; that column is hidden in this mode.
                    gDT.Rows.Add(New Object() {"", gAliTeam.Name, gStrAeccess, gStrAeccess, gAliTeam})

                Next
                Me.GridEX1.SetDataBinding(gDT, "")

            End If

            ' Index 0 is "Full Access", following the item order set in the designer; the combo
            ' then shows the current row's access. The handler is detached first, so a reload
            ' after Apply does not write into the current row.
            RemoveHandler ComboBox1.SelectedValueChanged, AddressOf ComboBox1_SelectedValueChanged
            ComboBox1.SelectedIndex = 0
            If Me.GridEX1.GetRow IsNot Nothing Then
                ComboBox1.SelectedItem = Me.GridEX1.GetRow().DataRow.item("Access")
            End If

            ' Attached only after the selection is set above, so loading does not overwrite the
            ' Access cell of whatever row is current when the grid loads.
            AddHandler ComboBox1.SelectedValueChanged, AddressOf ComboBox1_SelectedValueChanged

        Catch ex As Exception
            LogError.Write(ex, "GridLoadUserTeam")
        End Try

    End Sub


    ''' <summary>
    ''' Close is reached only when ApplySecurityChanges returns without throwing.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try

            ' ApplySecurityChanges reports and rethrows save errors, so the form stays open when
            ' saving fails.
            ApplySecurityChanges()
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

    ''' <summary>
    ''' Reloading after the save makes OrgAccess match the saved levels, so later comparisons start
    ''' from the new state. A failed save rethrows, which skips the reload and keeps the user's
    ''' edits in the grid.
    ''' </summary>
    Private Sub btnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApply.Click
        Try

            ApplySecurityChanges()
            GridLoadUserTeam()
        Catch ex As Exception
            LogError.Write(ex, "btnApply_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Walks every row in table order, updates only rows whose Access text differs from OrgAccess,
    ''' and collects every row's item, edited or not, into one array for a single set call.
    ''' </summary>
    Private Sub ApplySecurityChanges()
        Try
            'Recupera la información
            Dim gTabla As New DataTable
            ' The DataSource is the table bound in GridLoadUserTeam, so the new DataTable created
            ' on the line above is simply replaced.
            gTabla = Me.GridEX1.DataSource
            ' An upper bound of Rows.Count - 1 gives one slot per row; an empty table yields a
            ' zero-length array, which is still sent to the framework.
            Dim gAliUsers(gTabla.Rows.Count - 1) As FieldSecurityAccessListItem
            Dim gIntRowCount As Integer = 0
            Dim blnEdited As Boolean = False
            Dim gDataRow As DataRow


            For Each gDataRow In gTabla.Rows

                'Modifica si las columnas no coinciden, si eso pasa a sido modificado por el Usuario
                If Not gDataRow.Item("Access") = gDataRow.Item("OrgAccess") Then

                    'Valida el estatus
                    Select Case gDataRow.Item("Access")
                        Case "No Access"
                            DirectCast(gDataRow.Item("ALI"), FieldSecurityAccessListItem).Access = FieldSecurityAccessEnum.NoAccess
                        Case "Read Only"
                            DirectCast(gDataRow.Item("ALI"), FieldSecurityAccessListItem).Access = FieldSecurityAccessEnum.ReadOnly
                        Case "Full Access"
                            DirectCast(gDataRow.Item("ALI"), FieldSecurityAccessListItem).Access = FieldSecurityAccessEnum.FullAccess
                    End Select

                    ' Every edited row is also marked Inclusive, whatever permission it had when
                    ' loaded.
                    DirectCast(gDataRow.Item("ALI"), FieldSecurityAccessListItem).Permission = FieldSecurityPermissionEnum.Inclusive
                    blnEdited = True

                End If

                ' Unedited rows are passed with the access they were loaded with, so the framework
                ' receives the complete list, not just the changes.
                gAliUsers(gIntRowCount) = gDataRow.Item("ALI")
                gIntRowCount += 1

            Next

            If gStrType = "USERS" Then
                gHostFramework.Fields.SecuritySetUsers(gFieldDescriptor, gAliUsers)
            Else
                gHostFramework.Fields.SecuritySetTeams(gFieldDescriptor, gAliUsers)
            End If
            ' A save with no edited rows still calls the framework but leaves Changed as it was.
            If blnEdited Then gBlnChanged = True

            ' Apply stays disabled until the combo handler sees a row whose Access differs from
            ' OrgAccess.
            btnApply.Enabled = False

        Catch ex As Exception
            LogError.Write(ex, "ApplySecurityChanges")
            ' The message is shown before rethrowing, so OK and Apply callers see the failure and
            ' skip closing or reloading.
            MessageBox.Show("The access changes could not be saved: " & ex.Message, Me.Text)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Moves the combo to the current row's access level so that it reflects the newly selected
    ''' row.
    ''' </summary>
    Private Sub GridEX1_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GridEX1.SelectionChanged
        Try

            If Me.GridEX1.SelectedItems.Count > 0 Then

                'Recupera los Usuarios o Equipos asignados
                Dim gAliUsers As FieldSecurityAccessListItem()
                If gStrType = "USERS" Then
                    ' The list is fetched again from the framework on each selection, only to
                    ' check that the current row's name is in it.
                    gAliUsers = gHostFramework.Fields.SecurityGetUsers(gFieldDescriptor)
                Else
                    gAliUsers = gHostFramework.Fields.SecurityGetTeams(gFieldDescriptor)
                End If
                Dim gAliUser As FieldSecurityAccessListItem
                For Each gAliUser In gAliUsers

                    If gStrType = "USERS" Then
                        ' Rows are matched by display name; if no framework item has that name,
                        ' the combo keeps its previous selection.
                        If Me.GridEX1.GetRow().DataRow.item("UserName") = gAliUser.Name Then
                            ' The combo handler is attached at this point, so this assignment
                            ' writes the same value back into the row's Access cell, which changes
                            ' nothing.
                            Me.ComboBox1.SelectedItem = Me.GridEX1.GetRow().DataRow.item("Access")
                            Exit For
                        End If
                    Else
                        If Me.GridEX1.GetRow().DataRow.item("TeamName") = gAliUser.Name Then
                            Me.ComboBox1.SelectedItem = Me.GridEX1.GetRow().DataRow.item("Access")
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
    ''' Attached in GridLoadUserTeam after the initial selection is set; it writes the chosen text
    ''' into the current row whatever the mode, since both branches do the same.
    ''' </summary>
    Private Sub ComboBox1_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try

            If gStrType = "USERS" Then
                Me.GridEX1.GetRow().DataRow.item("Access") = ComboBox1.SelectedItem
                Me.GridEX1.Refresh()

            Else
                Me.GridEX1.GetRow().DataRow.item("Access") = ComboBox1.SelectedItem
                Me.GridEX1.Refresh()
            End If

            'Verifica que ambas columnas sean iguales
            If Not Me.GridEX1.GetRow().DataRow.item("Access") = Me.GridEX1.GetRow().DataRow.item("OrgAccess") Then
                btnApply.Enabled = True
            End If

        Catch ex As Exception
            LogError.Write(ex, "ComboBox1_SelectedValueChanged")
        End Try
    End Sub

End Class
